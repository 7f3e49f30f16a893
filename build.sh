#!/usr/bin/env bash
# Builds the program, the stand-ins in stubs/ and the tests.
set -e
cd "$(dirname "$0")"
dotnet build tests/Tests.vbproj
mkdir -p stubs/bin
gcc -shared -fPIC -Wall -o stubs/bin/libptymodem.so stubs/ptymodem.c -ldl
for dir in src tests; do gcc -shared -fPIC -Wall -o $dir/bin/Debug/net48/libkernel32.so stubs/kernel32.c; done

#!/usr/bin/env bash
# Builds everything and runs all the tests under Xvfb, the program's serial port on the stand-in's pty.
set -e
cd "$(dirname "$0")"
bash build.sh
xvfb-run -a env LD_PRELOAD="$PWD/stubs/bin/libptymodem.so" \
    mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.22.0/tools/nunit3-console.exe" \
    --inprocess tests/bin/Debug/net48/Tests.dll

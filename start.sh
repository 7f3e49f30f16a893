#!/usr/bin/env bash
# Builds, then starts the ESP8266 stand-in on the pty /tmp/esp8266 (access point MyHomeAP, password
# esp8266pass) and the program beside it, its serial port able to open that pty.
set -e
cd "$(dirname "$0")"
bash build.sh >/dev/null
stubs/esp8266.sh /tmp/esp8266 MyHomeAP=esp8266pass &
trap 'kill $!' EXIT
LD_PRELOAD="$PWD/stubs/bin/libptymodem.so" mono src/bin/Debug/net48/WindowsApplication1.exe

#!/usr/bin/env bash
# Starts the ESP8266 stand-in (Esp8266/) on the far end of a pty; the program opens the pty's
# link path as its serial port.
# Usage: esp8266.sh PATH [ssid=password ...]   (default access point: MyHomeAP=esp8266pass)
link=${1:?usage: esp8266.sh PATH [ssid=password ...]}
shift
[ $# -gt 0 ] || set -- MyHomeAP=esp8266pass
exec socat pty,raw,echo=0,link="$link" EXEC:"mono $(dirname "$(readlink -f "$0")")/Esp8266/bin/Debug/net48/Esp8266.exe $*"

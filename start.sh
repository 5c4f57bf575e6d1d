#!/usr/bin/env bash
# Starts the program with its stand-ins (see README): first the tool's, on /dev/ttyUSB0 with the
# serial given (default 123456789), then the program with the modem lines' stand-in preloaded.
set -e
cd "$(dirname "$0")"
bash build.sh
mono stubs/tool/bin/Release/net48/SE5000Tool.exe /dev/ttyUSB0 "$@" &
trap "kill $!" EXIT
sleep 1
LD_PRELOAD="$PWD/stubs/bin/ptyioctl.so" mono src/bin/Release/net48/SE5000ConfigSystem.exe

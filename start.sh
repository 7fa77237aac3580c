#!/bin/bash
# Builds the program and the meter stand-in, starts the stand-in on /dev/ttyUSB0 and the program
# against it (under Xvfb when there is no display). In the program pick /dev/ttyUSB0, then Connect.
set -e
cd "$(dirname "$0")"
dotnet build -nologo -v q stubs/MeterStandIn.vbproj
gcc -shared -fPIC -O2 -o stubs/bin/ptyioctl.so stubs/ptyioctl.c -ldl
dotnet build -nologo -v q src/ALMERO.vbproj
METER_LIGHT_DBM=${METER_LIGHT_DBM:--12.345,-14.5,-20,-31.25} bash stubs/meter.sh /dev/ttyUSB0 &
trap 'kill %1' EXIT
run="env LD_PRELOAD=$PWD/stubs/bin/ptyioctl.so mono src/bin/Debug/net48/ALMERO.exe"
if [ -n "$DISPLAY" ]; then $run; else xvfb-run -a -s "-screen 0 1600x1200x24" $run; fi

#!/bin/bash
# Stand-in start: joins the meter stand-in (MeterStandIn.vb, built to bin/) to a pseudo-terminal
# linked at $1 (default /dev/ttyUSB0, which the program's port list shows) with socat. The light
# at the head is METER_LIGHT_DBM, a comma-separated list of dBm values. It runs until killed.
here=$(cd "$(dirname "$0")" && pwd)
exec socat pty,link="${1:-/dev/ttyUSB0}",raw,echo=0 EXEC:"mono $here/bin/Debug/net48/MeterStandIn.exe"

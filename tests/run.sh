#!/bin/bash
# Installs what the tests need, builds the program, the meter stand-in and the tests, then runs
# the tests under Mono and Xvfb against the stand-in.
set -e
cd "$(dirname "$0")/.."
need=""
for p in mono-devel libmono-system-windows-forms4.0-cil libgdiplus socat xvfb xauth gcc; do
    dpkg -s $p >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
dotnet build -nologo -v q stubs/MeterStandIn.vbproj
gcc -shared -fPIC -O2 -o stubs/bin/ptyioctl.so stubs/ptyioctl.c -ldl
dotnet build -nologo -v q tests/ALMERO.Tests/ALMERO.Tests.vbproj
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
set +e
xvfb-run -a -s "-screen 0 1600x1200x24" env LD_PRELOAD="$PWD/stubs/bin/ptyioctl.so" \
    mono "$runner" tests/ALMERO.Tests/bin/Debug/net48/ALMERO.Tests.dll -parallel none -noshadow "$@" | tee /tmp/almero-tests.log
rc=${PIPESTATUS[0]}
total=$(grep -o 'Total: [0-9]*' /tmp/almero-tests.log | tail -1 | grep -o '[0-9]*')
failed=$(grep -o 'Failed: [0-9]*' /tmp/almero-tests.log | tail -1 | grep -o '[0-9]*')
errors=$(grep -o 'Errors: [0-9]*' /tmp/almero-tests.log | tail -1 | grep -o '[0-9]*')
echo "$(( ${total:-0} - ${failed:-0} - ${errors:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
exit $rc

#!/usr/bin/env bash
# Builds every project, then runs the tests under Mono in a virtual X display. The stand-in
# serial device's modem-lines library is preloaded so SerialPort opens its pseudo-terminal.
set -eu
cd "$(dirname "$0")"
dotnet build LorneVio.slnx -nologo -v q
log=$(mktemp)
# The tests use the program's own INI file; the user's copy is put back afterwards.
ini=/usr/share/ERS/LorneVio/LorneVio.INI
saved=$(mktemp); had_ini=no
[ -f "$ini" ] && cp "$ini" "$saved" && had_ini=yes
set +e
MONO_IOMAP=all LD_PRELOAD="$PWD/stubs/devices/bin/Debug/net48/libmodemlines.so" xvfb-run -a \
  mono "$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
  tests/bin/Debug/net48/LorneVio.Tests.dll -parallel none "$@" 2>&1 | tee "$log"
rc=${PIPESTATUS[0]}
set -e
if [ $had_ini = yes ]; then cp "$saved" "$ini"; else rm -f "$ini"; fi
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$log" |
  awk '{ print "tests: " $1 - $2 - $3 - $4 " passed, " $2 + $3 " failed, " $4 " skipped" }'
exit $rc

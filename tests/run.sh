#!/bin/bash
# Builds both parts and runs all tests under Mono and Xvfb, as the programs run.
set -e
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=de_DE.UTF-8
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
rc=0
log=$(mktemp)
for p in CarOrganizer10.Tests CarOrganizer11.Tests; do
  dotnet build tests/$p -c Release -nologo -v q -clp:ErrorsOnly
  # Part 1.1 keeps its data below HOME: each run starts on an empty one.
  HOME=$(mktemp -d) xvfb-run -a mono $runner tests/$p/bin/Release/net48/$p.dll -parallel none -noappdomain "$@" 2>&1 | tee -a "$log" || rc=1
done
[ "$(grep -c "Total: " "$log")" -eq 2 ] || rc=1
grep "Total: " "$log" | tr -d ',' | awk '{t+=$3; f+=$7+$5} END {print "tests: " t-f " passed, " f " failed"; exit (f > 0)}' || rc=1
exit $rc

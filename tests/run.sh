#!/bin/bash
# Builds both parts and runs all tests under Mono and Xvfb, as the programs run.
set -e
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=de_DE.UTF-8
rc=0
for p in CarOrganizer10.Tests CarOrganizer11.Tests; do
  [ -d tests/$p ] || continue
  dotnet build tests/$p -c Release -nologo -v q -clp:ErrorsOnly
  runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
  # Part 1.1 keeps its data below HOME: each run starts on an empty one.
  HOME=$(mktemp -d) xvfb-run -a mono "$runner" tests/$p/bin/Release/net48/$p.dll -parallel none -noappdomain || rc=1
done
exit $rc

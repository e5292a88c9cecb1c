#!/usr/bin/env bash
# Runs the tests (built by `dotnet build GalnoTix.slnx`) under Mono and Xvfb, and prints
# "N passed, N failed" from the results.
set -u
cd "$(dirname "$0")/.."
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
results=tests/results.xml
rm -f "$results"
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1024x1024x24" mono "$runner" tests/GalnoTix.Tests/bin/Debug/net48/GalnoTix.Tests.dll -noshadow -appdomains denied -parallel none -xml "$results"
status=$?
if [ -f "$results" ]; then
  passed=$(grep -o '<assembly [^>]*' "$results" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
  failed=$(grep -o '<assembly [^>]*' "$results" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
  echo "${passed:-0} passed, ${failed:-0} failed"
  [ "${failed:-0}" = 0 ] || status=1
else
  echo "0 passed, 1 failed"
  status=1
fi
exit $status

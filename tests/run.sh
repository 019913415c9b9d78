#!/bin/bash
# Builds the whole solution and runs every test assembly under Mono (xvfb for the windows).
set -e
cd "$(dirname "$0")/.."
dotnet build ScientificComputing.sln -nologo -v q
runner="$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: //')xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
export MONO_IOMAP=all
passed=0 failed=0
for dll in tests/*/bin/Debug/net48/*.Tests.dll; do
  xml=$(mktemp)
  timeout 1200 xvfb-run -a mono "$runner" "$dll" -noshadow -parallel none -xml "$xml" || status=1
  passed=$((passed + $(grep -o 'passed="[0-9]*"' "$xml" | head -1 | tr -dc 0-9)))
  failed=$((failed + $(grep -o 'failed="[0-9]*"' "$xml" | head -1 | tr -dc 0-9)))
  rm -f "$xml"
done
echo "$passed passed, $failed failed"
exit ${status:-0}

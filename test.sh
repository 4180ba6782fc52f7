#!/bin/bash
# Builds every part (Associate.sln) and runs every test project under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build Associate.sln -c Release -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
passed=0; failed=0
shopt -s nullglob
for dll in tests/*/bin/*.Tests.dll tests/*/bin/*.Tests.exe; do
  out=$(mktemp)
  timeout 900 xvfb-run -a mono "$runner" "$dll" -noshadow -parallel none | tee "$out" || true
  line=$(grep -E '^=== TEST EXECUTION SUMMARY ===' -A3 "$out" | grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+' | tail -1)
  [ -n "$line" ] || { echo "$dll: no result"; failed=$((failed+1)); continue; }
  total=$(echo "$line" | sed -E 's/Total: ([0-9]+).*/\1/'); errs=$(echo "$line" | sed -E 's/.*Errors: ([0-9]+).*/\1/'); fails=$(echo "$line" | sed -E 's/.*Failed: ([0-9]+)/\1/')
  passed=$((passed+total-fails)); failed=$((failed+fails+errs))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

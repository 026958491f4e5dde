#!/usr/bin/env bash
# Builds everything (the solution and every test project) and runs all tests under mono and Xvfb.
# Closing line: 'N passed, N failed'. Exit status 0 only when the build succeeds and no test fails.
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=pt_BR.UTF-8
dotnet build Garmevio.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472 2>/dev/null)
passed=0; failed=0
for proj in tests/*/*.vbproj tests/*/*.csproj; do
  [ -e "$proj" ] || continue
  dir=$(dirname "$proj"); name=$(basename "$proj" | sed 's/\.[a-z]*proj$//')
  [ "$name" = TestSupport ] && continue
  if ! dotnet build "$proj" -nologo -v q -clp:ErrorsOnly; then failed=$((failed+1)); echo "BUILD FAILED: $proj"; continue; fi
  asm=$(grep -oP '(?<=<AssemblyName>)[^<]+' "$proj" || echo "$name")
  runner=${runner:-$(ls -d ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472)}
  out=$(cd "$dir/bin" && timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner/xunit.console.exe" "$asm.dll" -noshadow -parallel none -nologo 2>&1)
  echo "$out" | grep -vE "^\s*$" | tail -n 40
  total=$(echo "$out" | grep -oE "Total: [0-9]+" | tail -1 | grep -oE "[0-9]+")
  bad=$(echo "$out" | grep -oE "Failed: [0-9]+" | tail -1 | grep -oE "[0-9]+")
  errs=$(echo "$out" | grep -oE "Errors: [0-9]+" | tail -1 | grep -oE "[0-9]+")
  skip=$(echo "$out" | grep -oE "Skipped: [0-9]+" | tail -1 | grep -oE "[0-9]+")
  if [ -z "$total" ]; then failed=$((failed+1)); echo "NO RESULT: $name"; continue; fi
  passed=$((passed + total - ${bad:-0} - ${skip:-0})); failed=$((failed + ${bad:-0} + ${errs:-0}))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

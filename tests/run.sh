#!/usr/bin/env bash
# Builds everything (the solution and every test project) and runs all tests under mono and Xvfb.
# Closing line: 'N passed, N failed'. Exit status 0 only when the build succeeds and no test fails.
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all LANG=pt_BR.UTF-8
root=$(pwd)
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
  # -verbose: each test's [FINISHED]/[FAIL]/[SKIP] line is counted, so a runner that dies while unloading the
  # test domain (Mono's GDI+ finalizers) still reports what ran.
  # Mono may hang while unloading the test domain after the last test: once the runner says Finished, it gets 30 s to
  # end, then its process group is stopped (20 minutes at most for a project).
  # A runner that Mono aborts in native code (libgdiplus's heap found corrupted: "Native Crash Reporting", then a hang)
  # is stopped at once and run once more; a test that fails is never run again.
  for try in 1 2; do
  log=$(mktemp)
  (cd "$dir/bin" && LD_PRELOAD="$root/bin/libabrir.so" VISUALIZADOR="$root/stubs/Visualizador/visualizador" exec setsid xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner/xunit.console.exe" "$asm.dll" -noshadow -parallel none -nologo -verbose > "$log" 2>&1) &
  pid=$!; waited=0; finished_at=0
  while kill -0 $pid 2>/dev/null && [ $waited -lt 1200 ]; do
    if [ $finished_at -eq 0 ] && grep -q "^  Finished: " "$log"; then finished_at=$waited; fi
    if [ $finished_at -gt 0 ] && [ $((waited - finished_at)) -ge 30 ]; then break; fi
    grep -q "^	Native Crash Reporting" "$log" && { sleep 5; break; }
    sleep 1; waited=$((waited+1))
  done
  if kill -0 $pid 2>/dev/null; then pgid=$(ps -o pgid= -p "$(pgrep -P $pid | head -1)" 2>/dev/null | tr -d ' ')
    # A runner stopped before it finished first writes each thread's stack (Mono's dump on SIGQUIT), shown below.
    [ -n "$pgid" ] && ! grep -q "^  Finished: " "$log" && pkill -QUIT -g "$pgid" -f xunit.console && sleep 3
    [ -n "$pgid" ] && kill -- -"$pgid" 2>/dev/null; kill $pid 2>/dev/null; fi
  wait $pid 2>/dev/null
  out=$(cat "$log"); rm -f "$log"
  [ $try -eq 1 ] && ! echo "$out" | grep -q "^  Finished: " && echo "$out" | grep -q "^	Native Crash Reporting" && { echo "NATIVE CRASH: $name, run again"; echo "$out" | grep -B3 "^	Native Crash Reporting" | head -n 1; continue; }
  break; done
  echo "$out" | grep -E "\[FAIL\]|Total:" | head -n 40
  echo "$out" | grep -A 12 "\[FAIL\]" | grep -vE "^\s+at " | head -n 60
  total=$(echo "$out" | grep -c "\[FINISHED\]")
  bad=$(echo "$out" | grep -c "\[FAIL\]")
  skip=$(echo "$out" | grep -c "\[SKIP\]")
  started=$(echo "$out" | grep -c "\[STARTING\]")
  if [ "$total" -eq 0 ]; then failed=$((failed+1)); echo "NO RESULT: $name"; echo "$out" | tail -n 20; continue; fi
  [ "$started" -gt "$total" ] && { echo "UNFINISHED: $name"; failed=$((failed + started - total))
    comm -23 <(echo "$out" | grep -oP '\S+(?= \[STARTING\])' | sort) <(echo "$out" | grep -oP '\S+(?= \[FINISHED\])' | sort) | sed 's/^/  did not finish: /'
    echo "$out" | sed -n '/^Full thread dump/,$p' | grep -E "^\s+at " | grep -vE " at (System|Xunit|Microsoft|Mono)\.|<unknown>|wrapper" | head -n 20; }
  passed=$((passed + total - bad - skip)); failed=$((failed + bad))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

#!/usr/bin/env bash
# Builds the whole solution and runs every test project under tests/ with xunit's console runner under Mono.
# Prints the closing line "N passed, N failed"; exits non-zero on a build error or a failed test.
set -uo pipefail
cd "$(dirname "$0")"
# The add-in chains run without MONO_IOMAP: every process takes a C:\ name as the same literal file of the folder it
# was started in (README, "Paths").
unset MONO_IOMAP
# Mono keeps one thread-pool thread busy for each open duplex WCF channel, and the channel tests leave their clients'
# channels open: the test process starts with a pool of about 100 threads (README, "Build and test").
export MONO_THREADS_PER_CPU=$((100 / $(nproc) + 1))
if [ -z "${DISPLAY:-}" ]; then
  if ! pgrep -f "Xvfb :99" >/dev/null; then
    rm -f /tmp/.X99-lock /tmp/.X11-unix/X99
    (Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &)
  fi
  for _ in $(seq 1 50); do [ -e /tmp/.X11-unix/X99 ] && break; sleep 0.2; done
  export DISPLAY=:99
fi
for s in */db/start-db.sh; do [ -f "$s" ] && bash "$s"; done
dotnet build SCIM.sln -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
dlls=$(ls tests/*/bin/Debug/*.Tests.dll 2>/dev/null)
[ -n "$dlls" ] || { echo "0 passed, 1 failed"; exit 1; }
out=$(mktemp)
mono "$runner" $dlls -noappdomain -parallel none 2>&1 | tee "$out"
read -r total failed < <(grep -E 'Total: +[0-9]+, Errors: +[0-9]+, Failed: +[0-9]+, Skipped: +[0-9]+' "$out" |
  sed -E 's/.*Total: +([0-9]+), Errors: +([0-9]+), Failed: +([0-9]+), Skipped: +([0-9]+).*/\1 \2 \3 \4/' |
  awk '{t += $1 - $4; f += $2 + $3} END {print t + 0, f + 0}')
errors=$(grep -cE '^\[FATAL|Unhandled Exception' "$out")
passed=$((total - failed))
failed=$((failed + errors))
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$total" -gt 0 ]

#!/usr/bin/env bash
# Builds SmartEye and runs its tests under Mono; ends with the line "N passed, N failed".
cd "$(dirname "$0")"
bash setup.sh || exit 1
export MONO_IOMAP=all
# The client's forms need a display: an Xvfb of its own when none is set.
if [ -z "$DISPLAY" ]; then
  n=98; while [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
  export DISPLAY=:$n
  Xvfb :$n -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  sleep 1
fi
dotnet build SmartEye.slnx -nologo -v q || exit 1
# The vendor stand-in (SmartEye API, SmartEyeServer, sign-in, FTPS) for the tests that call it.
bash stubs/vendor-servers.sh start || exit 1
trap 'bash stubs/vendor-servers.sh stop; [ -n "$xvfb" ] && kill $xvfb' EXIT
out=$(mktemp)
timeout 1800 mono ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe tests/bin/Debug/SmartEye.Tests.exe -parallel none 2>&1 | tee "$out"
status=${PIPESTATUS[0]}
summary=$(grep -Eo 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' "$out" | tail -n 1)
rm -f "$out"
read -r total errors failed skipped <<<"$(echo "$summary" | grep -Eo '[0-9]+' | tr '\n' ' ')"
[ -n "$total" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
[ "$status" -eq 0 ] && [ "$failed" -eq 0 ] && [ "$errors" -eq 0 ]

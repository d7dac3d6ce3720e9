#!/usr/bin/env bash
# Builds everything (stand-ins of stubs/ included) and runs both xunit test assemblies under Mono.
# Starts its own Xvfb when no DISPLAY is set. Ends with a line "N passed, N failed".
set -u
cd "$(dirname "$0")"
dotnet build ScannerSuite.sln -nologo -v:q || exit 1
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb_pid=$!
  trap 'kill $xvfb_pid' EXIT
  export DISPLAY=:97
  sleep 1
fi
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
passed=0; failed=0; status=0
for t in tests/CSharp/bin/Debug/net48/Tests.dll tests/VB/bin/Debug/net48/StermDemoAppVB.Tests.dll; do
  out=$(cd "$(dirname "$t")" && timeout 900 mono "$runner" "$(basename "$t")" -parallel none -noshadow 2>&1) || status=1
  echo "$out"
  line=$(echo "$out" | grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' | tail -1)
  [ -n "$line" ] || { status=1; continue; }
  read -r total errors fails skipped <<<"$(echo "$line" | grep -o '[0-9]\+' | tr '\n' ' ')"
  passed=$((passed + total - errors - fails - skipped)); failed=$((failed + errors + fails))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && exit $status || exit 1

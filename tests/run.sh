#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono (with Xvfb when there is no
# display) and ends with the line "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
dotnet build tests/Health.Tests.vbproj -nologo -v q || exit 1
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  xvfb=$!
  export DISPLAY=:99
  sleep 2
fi
export LANG=ja_JP.UTF-8
pkgs=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: *//')
mono "${pkgs%/}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
  tests/bin/Debug/net48/Health.Tests.dll -parallel none 2>&1 | tee /tmp/health-tests.log
rc=${PIPESTATUS[0]}
[ -n "${xvfb:-}" ] && kill "$xvfb"
read -r total errors failed skipped < <(sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/health-tests.log | tail -1)
[ -n "${total:-}" ] || { echo "0 passed, 1 failed"; exit 1; }
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
exit "$rc"

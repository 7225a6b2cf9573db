#!/usr/bin/env bash
# Builds both programs and their tests, then runs every test under Mono and Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/App.Tests
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
export HOME="$(mktemp -d)" MONO_IOMAP=all
status=0
xvfb-run -a mono "$runner" tests/Folder_Locker.Tests/bin/Debug/net48/Folder_Locker.Tests.dll \
  tests/App.Tests/bin/Debug/net48/App.Tests.dll -parallel none \
  | tee "$HOME/xunit.log" || status=$?
awk -F'[:,] *' '/Total:/ { t += $2; f += $4 + $6; s += $8 } END { print "xunit: " t - f - s " passed, " f " failed, " s " skipped" }' "$HOME/xunit.log"
exit $status

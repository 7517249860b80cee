#!/usr/bin/env bash
# Builds everything and runs both test suites under Mono and Xvfb; exits non-zero when a test fails.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build LorraTra.sln
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
status=0
for tests in tests/Interop.Tests/bin/Debug/net48/Interop.Tests.dll tests/LorraTra.Tests/bin/Debug/net48/LorraTra.Tests.dll; do
  # openbox is the window manager: it makes a shown form the active one, as a desktop does.
  xvfb-run -a sh -c 'openbox >/dev/null 2>&1 & sleep 1; exec mono "$0" "$1" -noshadow' "$runner" "$tests" || status=1
done
exit $status

#!/usr/bin/env bash
# Builds everything and runs both test suites under Mono and Xvfb; exits non-zero when a test fails.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build LorraTra.sln
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
status=0
for tests in tests/Interop.Tests/bin/Debug/net48/Interop.Tests.dll tests/LorraTra.Tests/bin/Debug/net48/LorraTra.Tests.dll; do
  xvfb-run -a mono "$runner" "$tests" -noshadow || status=1
done
exit $status

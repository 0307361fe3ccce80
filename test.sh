#!/usr/bin/env bash
# Builds QuateZa, NobatClient, the stand-ins in stubs/ and the tests, then runs the tests under Mono.
set -eo pipefail
cd "$(dirname "$0")"
dotnet build tests/QuateZa.Tests/QuateZa.Tests.vbproj -nologo -v q
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
MONO_IOMAP=all mono "$runner" tests/QuateZa.Tests/bin/Debug/net48/QuateZa.Tests.dll -noappdomain -noshadow | tee /tmp/quateza-tests.log
sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/echo "tests: $((\1-\3-\4)) passed, \3 failed, \4 skipped"; [ \2 = 0 ] \&\& [ \3 = 0 ]/p' /tmp/quateza-tests.log | tail -1 > /tmp/quateza-summary.sh
[ -s /tmp/quateza-summary.sh ] && bash /tmp/quateza-summary.sh

#!/usr/bin/env bash
# Builds everything, starts the site, runs all tests under Mono and stops the site again.
set -euo pipefail
cd "$(dirname "$0")/.."
trap 'bash scripts/stop.sh' EXIT
bash scripts/start.sh
dotnet build tests/Tests.vbproj -nologo -v q
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/Tests.dll -xml run/tests.xml
grep -o '<assembly [^>]*' run/tests.xml | sed -E 's/.* passed="([0-9]+)" failed="([0-9]+)".*/\1 passed, \2 failed/'

#!/usr/bin/env bash
# Builds everything, starts the site, runs all tests under Mono and stops the site again.
set -euo pipefail
cd "$(dirname "$0")/.."
# The tests build first, so nothing rewrites the site's bin/ once it runs. Mono runs them from their
# folder (no shadow copies) and one at a time: a parallel first load of a shadow-copied assembly once
# failed every test with "Method has zero rva".
dotnet build tests/Tests.vbproj -nologo -v q
trap 'bash scripts/stop.sh' EXIT
bash scripts/start.sh
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/Tests.dll -noshadow -parallel none -xml run/tests.xml
grep -o '<assembly [^>]*' run/tests.xml | sed -E 's/.* passed="([0-9]+)" failed="([0-9]+)".*/\1 passed, \2 failed/'

#!/usr/bin/env bash
# Builds and starts the site with start.sh, then runs the tests against it.
set -euo pipefail
cd "$(dirname "$0")"
./start.sh
dotnet test tests/PageTests.vbproj

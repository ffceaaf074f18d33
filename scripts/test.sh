#!/usr/bin/env bash
# Installs what is missing, starts MariaDB and the site (scripts/start.sh), then runs the tests.
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/start.sh
dotnet test tests/Tests.vbproj

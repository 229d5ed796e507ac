#!/usr/bin/env bash
# Starts the site on a new database and runs the tests against it.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
RESET_DB=1 "$root/scripts/start.sh"
dotnet test "$root/tests/Tests.vbproj" -nologo

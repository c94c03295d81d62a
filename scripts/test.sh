#!/usr/bin/env bash
# Builds the page and runs the tests against a local PostgreSQL with the schema loaded.
set -e
cd "$(dirname "$0")/.."
bash scripts/db.sh
dotnet test tests/Tests.vbproj

#!/usr/bin/env bash
# Builds the page and the tests, starts the page with scripts/start.sh, runs the tests against it
# and stops it again.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q
PORT=8080 bash scripts/start.sh &  # the port of BaseUrl in tests/App.config
trap 'kill $! 2>/dev/null; wait' EXIT
for i in $(seq 60); do curl -sf -o /dev/null "http://127.0.0.1:8080/SignIn.ashx" && break; sleep 2; done
dotnet test tests/Tests.vbproj --no-build

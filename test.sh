#!/usr/bin/env bash
# Builds the site and the tests, serves the site with its test sites (start.sh, TEST_SITES=1), runs the tests, stops the site.
set -eu
root=$(cd "$(dirname "$0")" && pwd)
dotnet build -nologo -v q "$root/tests/Tests.vbproj"
TEST_SITES=1 "$root/start.sh" & site=$!
trap 'rc=$?; kill $site; wait $site || true; exit $rc' EXIT
for port in 8080 8081 8082; do
  for i in $(seq 120); do curl -sf -o /dev/null "http://127.0.0.1:$port/MiniStatement.aspx" && break; sleep 1; done
done
dotnet test --no-build -nologo "$root/tests/Tests.vbproj"

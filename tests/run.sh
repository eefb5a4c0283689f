#!/usr/bin/env bash
# Builds and starts the site with its stand-ins, runs the tests against it, then stops what it started.
cd "$(dirname "$0")/.."
trap 'bash stubs/stop.sh' EXIT
bash stubs/start.sh && dotnet test tests

#!/usr/bin/env bash
# Builds the solution and runs every test (net48 tests run under Mono, windows under Xvfb).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
dotnet build DRALAVIK.sln
xvfb-run -a dotnet test --no-build DRALAVIK.sln

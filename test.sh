#!/usr/bin/env bash
# Builds the solution and runs every test (net48 tests run under Mono, windows under Xvfb), one
# test project at a time: the embedded catalogue database takes one process at a time.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
xvfb-run -a dotnet test DRALAVIK.sln -m:1

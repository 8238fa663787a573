#!/usr/bin/env bash
# Builds every part in Enterprise.sln and runs the tests under Mono, on a virtual display.
set -euo pipefail
cd "$(dirname "$0")/.."
scripts/setup.sh
export MONO_IOMAP=all
dotnet build Enterprise.sln
xvfb-run -a dotnet test Enterprise.sln --no-build

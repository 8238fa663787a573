#!/usr/bin/env bash
# Starts the program. 004_Solledex does not build yet, so there is nothing to start.
set -euo pipefail
cd "$(dirname "$0")/.."
echo "004_Solledex does not build yet: only the parts in Enterprise.sln are built and tested (scripts/test.sh)." >&2
exit 1

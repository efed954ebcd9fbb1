#!/usr/bin/env bash
# Builds every project of privivan.sln and runs the tests under tests/.
set -euo pipefail
cd "$(dirname "$0")"
dotnet test privivan.sln --nologo -v q

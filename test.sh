#!/usr/bin/env bash
# Builds privivan.sln, starts the program on a fresh database (./start.sh), runs the tests under tests/
# (under Mono, through dotnet test) and stops what it started.
set -euo pipefail
cd "$(dirname "$0")"
RUN="$PWD/run" ./stop.sh
export RUN="$PWD/run-test"
./stop.sh
rm -rf "$RUN"
REBUILD=1 ./start.sh
trap ./stop.sh EXIT
dotnet test privivan.sln --no-build --nologo -v q

#!/usr/bin/env bash
# Starts the program on the current display: the database first, then a build, then the exe under Mono.
set -euo pipefail
cd "$(dirname "$0")"
bash db/setup.sh
dotnet build -v q -nologo src/YA0210.vbproj
cd src/bin/Debug/net48
MONO_IOMAP=all exec mono YA0210.exe "$@"

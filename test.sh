#!/usr/bin/env bash
# Builds the program and its tests and runs them (needs a display: use xvfb-run when there is none).
set -euo pipefail
cd "$(dirname "$0")"
bash db/setup.sh
dotnet build -v q -nologo tests/YA0210.Tests.vbproj
# The runner sits beside the tests, so that the program's start folder (Application.StartupPath)
# is the tests' folder with its INI folder.
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* tests/bin/Debug/net48/
# The tests run under a window manager, as the program does on a desktop.
openbox >/dev/null 2>&1 & WM=$!
trap 'kill $WM 2>/dev/null || true' EXIT
sleep 1
MONO_IOMAP=all mono tests/bin/Debug/net48/xunit.console.exe tests/bin/Debug/net48/YA0210.Tests.dll -parallel none

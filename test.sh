#!/usr/bin/env bash
# Builds the solution and runs every test assembly under Mono, inside a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)
dotnet build SmartPlayer.sln -nologo -v q
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
# Mono keeps the registry under HOME, and the player makes its default record folder in the
# working folder: the tests get a fresh one of each.
export HOME=$(mktemp -d)
cd "$HOME"
xvfb-run -a mono "$runner" "$root"/tests/*/bin/Debug/net48/*.Tests.dll -parallel none -noshadow

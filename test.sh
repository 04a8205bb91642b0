#!/usr/bin/env bash
# Builds the program, its stand-ins and its tests, and runs the tests under Mono. The tests open
# windows: DISPLAY must name an X server with a window manager (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/PellaLia.Tests.vbproj -nologo -v q
nuget=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
export MONO_IOMAP=all MONO_REGISTRY_PATH="$PWD/stubs/registry" FONTCONFIG_FILE="$PWD/stubs/fonts.conf"
mono "$nuget/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/PellaLia.Tests.dll -noshadow "$@"

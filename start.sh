#!/usr/bin/env bash
# Builds and starts PellaLia under Mono with its stand-ins (see README.md), the agency server's
# first and stopped after. DISPLAY must name an X server with a window manager. The stand-in
# printers write to run/printers, and the coredll stand-in records wake-up registrations in
# run/coredll-events.txt.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/PellaLia.vbproj -nologo -v q
dotnet build stubs/HandheldServer/HandheldServer.vbproj -nologo -v q
mkdir -p run/printers
# the agency server stand-in works on its own copy of the data, kept in run/server-data
[ -d run/server-data ] || cp -r stubs/HandheldServer/Data run/server-data
url=$(grep -o 'http://127.0.0.1[^<"]*' src/App.config)
mono stubs/HandheldServer/bin/Debug/net48/HandheldServer.exe "$url" run/server-data &
server=$!
trap 'kill $server' EXIT
export MONO_IOMAP=all MONO_REGISTRY_PATH="$PWD/stubs/registry" FONTCONFIG_FILE="$PWD/stubs/fonts.conf" \
       ZEBRA_PRINTER_DIR="$PWD/run/printers" COREDLL_EVENTS="$PWD/run/coredll-events.txt"
mono src/bin/Debug/net48/PellaLia.exe

#!/usr/bin/env bash
# Builds, starts the server stand-ins and opens the plug-in in the host stand-in under Mono.
#   start.sh [--replies DIR] [quote.ezq | report.xml]
set -euo pipefail
cd "$(dirname "$0")"
dotnet build TeldeVan.slnx -nologo -v q
bash stubs/services.sh start
bash stubs/printer.sh
export MONO_IOMAP=all
run=(mono stubs/HostViewer/bin/Debug/net48/HostViewer.exe "$@")
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}"); fi
"${run[@]}"

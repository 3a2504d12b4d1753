#!/usr/bin/env bash
# Builds everything and runs the tests under Mono and Xvfb, with the server stand-ins running.
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)
dotnet build TeldeVan.slnx -nologo -v q
services="${TMPDIR:-/tmp}/teldevan-services"
# Stand-ins that already run (another run's) are used as they are, and left running.
if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
    bash "$root/stubs/services.sh" start "$services"
    trap 'bash "$root/stubs/services.sh" stop "$services"' EXIT
fi
bash "$root/stubs/printer.sh" "$services/print"
# The program keeps its settings and files in the user's folders: the tests get their own.
export HOME="$(mktemp -d)" XDG_DATA_HOME= XDG_CONFIG_HOME= MONO_IOMAP=all TELDEVAN_SERVICES="$services"
cd tests/TeldeVan.Tests/bin/Debug/net48
xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe TeldeVan.Tests.dll -parallel none -noshadow "$@"

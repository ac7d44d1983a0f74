#!/bin/bash
# Builds the program and starts it (Form1 and the dashboard dialog) on the X display in $DISPLAY,
# or in a virtual one when there is none, after starting MariaDB with the schema.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
"$ROOT/tools/mariadb.sh"
dotnet build "$ROOT/stubs/Launcher/Launcher.vbproj" -nologo -v q
EXE="$ROOT/stubs/Launcher/bin/Debug/net48/galnevex.Dashboard.Launcher.exe"
if [ -n "$DISPLAY" ]; then exec mono "$EXE"; else exec xvfb-run -a mono "$EXE"; fi

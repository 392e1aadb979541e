#!/usr/bin/env bash
# Starts the program here: builds it, lays a copy of the stand-in documents folder (stubs/documents)
# outside the repo, points Mono's registry value "Personal" at it, and runs the program under Xvfb
# (or on the display that DISPLAY names).
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q -c Release
export FS15_DOCS="${FS15_DOCS:-$HOME/fs15-documents}" MONO_IOMAP=all TEMP="${TEMP:-/tmp}"
[ -d "$FS15_DOCS" ] || cp -r stubs/documents "$FS15_DOCS"
reg="$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/explorer/shell folders"
mkdir -p "$reg"
echo "<values><value name=\"Personal\" type=\"string\">$FS15_DOCS</value></values>" > "$reg/values.xml"
exe=src/bin/Release/net48/FS15ModmanagerPro.exe
if [ -n "$DISPLAY" ]; then exec mono "$exe"; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe"; fi

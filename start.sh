#!/usr/bin/env bash
# Starts the program with what it needs from stubs/ (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
bash stubs/uslugi.sh
dotnet build src/ProfilowanieGrid.vbproj -v q -nologo >/dev/null
cd bin/ProfilowanieGrid
export MONO_IOMAP=all
if [ -n "${DISPLAY:-}" ]; then exec mono ProfilowanieGrid.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono ProfilowanieGrid.exe; fi

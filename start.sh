#!/usr/bin/env bash
# Starts the program: builds it, starts its database with the sample rows and the PDF printer, then
# runs it under Mono (inside Xvfb when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/Lordaren.vbproj -c Release -v q -nologo
src/Database/db.sh --sample
[ -d ~/OpCom ] || cp -r stubs/opcom ~/OpCom
stubs/printer.sh
export MONO_IOMAP=all LANG=fr_FR.ISO-8859-1
unset LC_ALL
run=(mono src/bin/Release/net48/Lordaren.exe)
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}"); fi
exec "${run[@]}"

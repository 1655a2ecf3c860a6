#!/usr/bin/env bash
# Starts the program: the database (PostgreSQL and the SQL Server stand-in, when they are not
# running), then the main menu as company 0001, login 9999, terminal T01 / PC01 (db/data.sql),
# under Xvfb when there is no display.
set -euo pipefail
cd "$(dirname "$0")"
[ -f bin/MiteRio.Common.dll ] || dotnet build MiteRio.sln -nologo -v:q -clp:ErrorsOnly
bash tools/db.sh
source tools/printer.sh
export MONO_IOMAP=all
# The screens' fonts (tools/fonts.conf): without them every screen is scaled past its window.
export FONTCONFIG_FILE="$PWD/tools/fonts.conf"
cd bin
run=(mono FkHb_C00.exe 0001 9999 T01 PC01)
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a -s "-screen 0 1280x1024x24" "${run[@]}"); fi
exec "${run[@]}"

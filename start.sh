#!/usr/bin/env bash
# Builds and starts db Query Tool under Mono with its stand-ins: the printer (CUPS, PDFs in
# ~/PDF), the SQL Server stand-in on 127.0.0.1:1433 (databases in $SQLSTANDIN_DATA, login sa with
# $SQLSTANDIN_PASSWORD), the help viewer and the font (stubs/fonts.conf). Its working folder is
# ~/dbTool, where "c:\data.ini" is kept. Without a display it runs under Xvfb.
set -u
cd "$(dirname "$0")" && root=$(pwd)
dotnet build dbTool/src/dbTool.vbproj -nologo -v q && dotnet build stubs/SqlServerStandIn -c Release -nologo -v q || exit 1
. stubs/services.sh
start_printer
start_sql_standin 1433 "${SQLSTANDIN_DATA:-$HOME/dbTool/data}" sa "${SQLSTANDIN_PASSWORD:-dbTool-1}" || exit 1
export MONO_IOMAP=all MONO_HELP_VIEWER="$root/stubs/helpviewer.sh" FONTCONFIG_FILE="$root/stubs/fonts.conf"
mkdir -p "$HOME/dbTool/c:" && cd "$HOME/dbTool" || exit 1
exe="$root/dbTool/src/bin/Debug/net48/dbTool.exe"
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe"; else exec xvfb-run -a mono "$exe"; fi

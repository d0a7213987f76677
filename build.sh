#!/bin/bash
# Builds every part, lays out the install folder (this checkout's bin/, ini/, files/, temp/)
# and runs the tests.   Usage: bash build.sh [--no-test]
set -eo pipefail
cd "$(dirname "$0")"
ROOT="$PWD"
export MONO_IOMAP=all

build() { dotnet build "$1" -c Release -nologo -clp:NoSummary -v:q; }

# Every part is built strictly: a compiler error fails the build.
build 004_CommonClass/src/CommonClass.vbproj
build 003_CheckInvoices/src/CheckInvoices.vbproj
build 002_AutoUpdate/src/AutoUpdate.vbproj
build 005_PatchInstall/src/PatchInstall.vbproj
build stubs/HaoZipC/HaoZipC.vbproj
build 001_EvnoVan/src/EvnoVan.vbproj

# The install folder beside bin/.
mkdir -p ini files/常用票据 temp

# The data files the Jet stand-in (stubs/OleDb) serves: the data set DATA.db and its blank copy
# tempdb.db, the blank template ini.db (each made anew when its SQL is newer), the workgroup file
# System.db (only checked for), the blank workbook ini.xls and the template icons
# Notesimage.resources (blank placeholders, keys "0" to "9").
make_db() { [ "$1" -nt "$2" ] && return; rm -f "$1.new"; sqlite3 "$1.new" < "$2"; mv "$1.new" "$1"; }
make_db ini/DATA.db 001_EvnoVan/ini/DATA.sql
make_db ini/tempdb.db 001_EvnoVan/ini/DATA.sql
make_db ini/ini.db 001_EvnoVan/ini/ini.sql
[ -f ini/System.db ] || sqlite3 ini/System.db "PRAGMA user_version = 1;"
[ -f ini/ini.xls ] || cp 001_EvnoVan/ini/ini.xls ini/
[ -f ini/Notesimage.resources ] || cp 001_EvnoVan/ini/Notesimage.resources ini/

if [ "$1" != "--no-test" ]; then
  build tests/EvnoVan.Tests/EvnoVan.Tests.vbproj
  XUNIT=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
  # One test at a time: libgdiplus is not thread-safe, and tests build forms.
  xvfb-run -a mono "$XUNIT" tests/EvnoVan.Tests/bin/Release/EvnoVan.Tests.dll -noshadow -parallel none | tee temp/test.log
  # The closing line in the plain form: "N passed, N failed".
  awk '/Total: [0-9]+/ { gsub(",", ""); for (i = 1; i <= NF; i++) { if ($i == "Total:") t = $(i+1); if ($i == "Failed:") f = $(i+1) } }
       END { print (t - f) " passed, " f " failed" }' temp/test.log
fi

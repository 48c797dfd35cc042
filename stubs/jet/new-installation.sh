#!/usr/bin/env bash
# Lays out an installation folder for -apppath, with the Jet stand-in's archives (empty tables):
#   bash stubs/jet/new-installation.sh FOLDER [DMS-SERVICE-URL]
# Rows are the user's to add, e.g. with Debian's sqlite3.
set -eu
dir=$(mkdir -p "$1" && cd "$1" && pwd)
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$dir/Archivi" "$dir/Bandat"
printf '[PERCORSI]\r\nArchivi=%s/Archivi\r\nBandat=%s/Bandat\r\n' "$dir" "$dir" > "$dir/Imposta.ini"
printf '[WCDMSWEBCAR]\r\nDMSService=%s\r\n' "${2:-http://localhost:8732/WincarWS.asmx}" > "$dir/Archivi/Parametri.ini"
rm -f "$dir/Archivi/wcTabelle.mdb" "$dir/Archivi/wcArchivi.mdb" "$dir/Imposta.dat" "$dir/Bandat/wcBDF2.dat"
sqlite3 "$dir/Archivi/wcTabelle.mdb" < "$here/wcTabelle.sql"
sqlite3 "$dir/Archivi/wcArchivi.mdb" < "$here/wcArchivi.sql"
sqlite3 "$dir/Imposta.dat" < "$here/Imposta.sql"
sqlite3 "$dir/Bandat/wcBDF2.dat" < "$here/wcBDF2.sql"

#!/usr/bin/env bash
# Builds the program if needed and starts it under Mono with the sample phones of stubs/Devices.
set -euo pipefail
cd "$(dirname "$0")"
[ -f bin/iPhonePCSuite.exe ] || dotnet build Backend.sln -nologo -v:q
[ -d bin/Devices ] || cp -r stubs/Devices bin/Devices
# The sample Android phones keep their data in SQLite databases, made from the .sql beside each.
for sql in stubs/SamplePhones/Android_*/data/data/*/databases/*.sql; do
    [ -f "${sql%.sql}.db" ] || python3 -c 'import sqlite3, sys; sqlite3.connect(sys.argv[2]).executescript(open(sys.argv[1]).read())' "$sql" "${sql%.sql}.db"
done
exec mono bin/iPhonePCSuite.exe "$@"

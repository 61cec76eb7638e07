#!/usr/bin/env bash
# Starts the company database (MariaDB on this machine, port 3307) with its table HS_Mst, then
#   bash run.sh        builds and starts the program (under Xvfb when there is no display)
#   bash run.sh test   builds the program and runs its tests under Xvfb
set -eu
cd "$(dirname "$0")"
db=${HSN_DB_DIR:-/tmp/hsn-mariadb}
if ! mariadb-admin --socket="$db/sock" ping >/dev/null 2>&1; then
    if [ ! -d "$db/data/mysql" ]; then
        mkdir -p "$db/data"
        mariadb-install-db --user=root --datadir="$db/data" --auth-root-authentication-method=normal >"$db/install.log"
    fi
    mariadbd --user=root --datadir="$db/data" --socket="$db/sock" --port=3307 --bind-address=127.0.0.1 \
        --lower-case-table-names=1 >"$db/log" 2>&1 &
    for _ in $(seq 60); do mariadb-admin --socket="$db/sock" ping >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb --socket="$db/sock" -e "CREATE DATABASE IF NOT EXISTS Company; CREATE DATABASE IF NOT EXISTS hsn_test"
mariadb --socket="$db/sock" Company <src/HS_Mst.sql
export MONO_IOMAP=all
if [ "${1:-}" = test ]; then
    exec xvfb-run -a dotnet test tests
fi
dotnet build src -v q -nologo
[ -n "${DISPLAY:-}" ] || set -- xvfb-run -a
exec "$@" mono src/bin/Debug/net48/UPDATEHSNCOdes.exe

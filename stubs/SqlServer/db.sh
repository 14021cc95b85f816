#!/usr/bin/env bash
# Starts or stops the database side of eDock's stand-ins: MariaDB with a data folder of its own
# (the first start installs the schema and seed from schema/*.sql) and the SQL Server stand-in
# on 127.0.0.1:1433 (or $EDOCK_PORT). Usage: db.sh start|stop   (data folder: $EDOCK_DB, default ~/.edock/mariadb)
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
D=${EDOCK_DB:-$HOME/.edock/mariadb}
P=${EDOCK_PORT:-1433}
S=$D/mysqld.sock
case "${1:-}" in
start)
    command -v mariadbd >/dev/null || apt-get install -y -qq mariadb-server >/dev/null
    fresh=0
    if [ ! -d "$D/mysql" ]; then
        mkdir -p "$D"
        mariadb-install-db --datadir="$D" --user="$(id -un)" --auth-root-authentication-method=socket > "$D/install.log" 2>&1
        fresh=1
    fi
    mariadbd --datadir="$D" --socket="$S" --skip-networking --user="$(id -un)" --lower-case-table-names=1 \
        --sql-mode=MSSQL --pid-file="$D/mysqld.pid" > "$D/mysqld.log" 2>&1 &
    for i in $(seq 60); do mariadb-admin -S "$S" ping > /dev/null 2>&1 && break; sleep 0.5; done
    if [ $fresh = 1 ]; then
        for f in "$here"/schema/*.sql; do mariadb -S "$S" < "$f"; done
    fi
    [ -f "$here/bin/Debug/net48/SqlServer.exe" ] || dotnet build "$here/SqlServer.vbproj" -v q > /dev/null
    mono "$here/bin/Debug/net48/SqlServer.exe" "$P" "Server=$S;Protocol=Unix;User ID=$(id -un)" > "$D/sqlserver.log" 2>&1 &
    echo $! > "$D/sqlserver.pid"
    for i in $(seq 40); do (echo > /dev/tcp/127.0.0.1/$P) 2> /dev/null && exit 0; sleep 0.25; done
    echo "the SQL Server stand-in did not start: see $D/sqlserver.log" >&2; exit 1
    ;;
stop)
    [ -f "$D/sqlserver.pid" ] && kill "$(cat "$D/sqlserver.pid")" 2> /dev/null || true
    mariadb-admin -S "$S" shutdown 2> /dev/null || true
    ;;
*) echo "usage: $0 start|stop" >&2; exit 2 ;;
esac

#!/bin/sh
# Starts MariaDB, the stand-in for SQL Server, on 127.0.0.1:3306 (root, no password) unless one answers there,
# then loads Northwind.sql.
set -e
cd "$(dirname "$0")/.."
data="${MARIADB_DATA:-/tmp/northwind-mariadb}"
ask() { mariadb -h127.0.0.1 -P3306 -uroot "$@"; }
if ! ask -e 'SELECT 1' >/dev/null 2>&1; then
	if [ ! -d "$data/mysql" ]; then
		mkdir -p "$data"
		mariadb-install-db --user="$(id -un)" --datadir="$data" --auth-root-authentication-method=normal >"$data.log" 2>&1
	fi
	nohup mariadbd --user="$(id -un)" --datadir="$data" --socket="$data/mariadb.sock" --pid-file="$data/mariadb.pid" \
		--bind-address=127.0.0.1 --port=3306 >>"$data.log" 2>&1 &
	tries=0
	until ask -e 'SELECT 1' >/dev/null 2>&1; do
		tries=$((tries + 1))
		[ "$tries" -lt 60 ] || { cat "$data.log"; exit 1; }
		sleep 1
	done
fi
ask < Northwind.sql

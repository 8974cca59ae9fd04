#!/bin/bash
# The test command: starts a MariaDB of its own on 127.0.0.1 and the page's host (start.sh), runs the tests,
# stops both and puts Web.config back as it was.
set -e
cd "$(dirname "$0")/.."
work=$(mktemp -d)
cp src/Web.config "$work/Web.config"
cleanup() {
    set +e
    [ -n "$host" ] && kill "$host" 2>/dev/null && wait "$host" 2>/dev/null
    [ -n "$db" ] && kill "$db" 2>/dev/null && wait "$db" 2>/dev/null
    cp "$work/Web.config" src/Web.config
    rm -rf "$work"
}
trap cleanup EXIT

mariadb-install-db --no-defaults --datadir="$work/db" --user=root > "$work/db.log"
mariadbd --no-defaults --datadir="$work/db" --socket="$work/db.sock" --bind-address=127.0.0.1 --port=3306 --user=root >> "$work/db.log" 2>&1 &
db=$!
for i in $(seq 60); do [ -S "$work/db.sock" ] && break; sleep 1; done
sql="mariadb --socket=$work/db.sock -u root"
$sql <<'SQL'
CREATE DATABASE pos;
CREATE DATABASE pos2;
CREATE USER 'pos'@'localhost' IDENTIFIED BY 'pos';
GRANT ALL ON pos.* TO 'pos'@'localhost';
GRANT ALL ON pos2.* TO 'pos'@'localhost';
SQL
$sql pos < db/schema.sql
$sql pos2 < db/schema.sql
$sql pos -e "INSERT INTO productlevel VALUES (1,'Shop One',1,0),(2,'Shop Two',1,0),(3,'Not Stock',0,0),(4,'Deleted',1,1)"
$sql pos2 -e "INSERT INTO productlevel VALUES (7,'Other Shop',1,0)"

./start.sh > "$work/host.log" 2>&1 &
host=$!
for i in $(seq 120); do curl -sf -o /dev/null http://127.0.0.1:8080/settingwebconfig.aspx && break; sleep 1; done

dotnet test tests/Tests.vbproj

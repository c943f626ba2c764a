#!/usr/bin/env bash
# Builds and runs the tests: starts a throwaway MariaDB server on 127.0.0.1:3306 with its data in a
# temporary folder, makes the test database, user and tables, runs `dotnet test` under Xvfb and
# stops the server again.
set -euo pipefail
cd "$(dirname "$0")/.."
tmp=$(mktemp -d)
pid=""
stop() {
    if [ -n "$pid" ]; then kill "$pid" 2>/dev/null || true; wait "$pid" 2>/dev/null || true; fi
    rm -rf "$tmp"
}
trap stop EXIT
mariadb-install-db --no-defaults --datadir="$tmp/db" --user="$(id -un)" --auth-root-authentication-method=normal >"$tmp/install.log" 2>&1
mariadbd --no-defaults --datadir="$tmp/db" --socket="$tmp/sock" --user="$(id -un)" \
    --bind-address=127.0.0.1 --port=3306 --skip-name-resolve --log-error="$tmp/err.log" &
pid=$!
for i in $(seq 60); do
    mariadb-admin --no-defaults --socket="$tmp/sock" -uroot ping >/dev/null 2>&1 && break
    kill -0 "$pid" 2>/dev/null || { cat "$tmp/err.log"; exit 1; }
    sleep 1
done
mariadb --no-defaults --socket="$tmp/sock" -uroot <<'SQL'
DELETE FROM mysql.global_priv WHERE User = '';
FLUSH PRIVILEGES;
CREATE DATABASE zvtest;
CREATE DATABASE zvempty;
CREATE USER 'zvtest'@'%' IDENTIFIED BY 'zvpass';
GRANT ALL ON zvtest.* TO 'zvtest'@'%';
GRANT ALL ON zvempty.* TO 'zvtest'@'%';
USE zvtest;
CREATE TABLE item (id INT PRIMARY KEY, name VARCHAR(20));
INSERT INTO item VALUES (1, 'apple'), (2, 'pear');
CREATE TABLE entry (id INT PRIMARY KEY);
CREATE TABLE `odd``name` (code INT, label VARCHAR(10));
SQL
export MONO_IOMAP=all
rc=0
xvfb-run -a dotnet test tests "$@" | tee "$tmp/test.log" || rc=$?
sed -nE 's/.*Failed: +([0-9]+), Passed: +([0-9]+).*/\2 passed, \1 failed/p' "$tmp/test.log"
exit $rc

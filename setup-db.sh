#!/usr/bin/env bash
# Sets up the MariaDB database that stands in for the host ERP's SQL Server (run as root).
# Starts MariaDB when it is not answering, creates database `dbo` and user s07/s07, then loads
# stubs/sql/*.sql (the host ERP's part) and src/sql/*.sql (the module's own), each in name order.
# Safe to run again: the scripts use CREATE ... IF NOT EXISTS and CREATE OR REPLACE.
# Programs connect with:
#   Server=localhost;Port=3306;Database=dbo;User ID=s07;Password=s07;CharSet=utf8mb4
set -euo pipefail

ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
export LC_ALL=C

if ! mariadb-admin ping --silent >/dev/null 2>&1; then
    echo "setup-db: starting MariaDB"
    mkdir -p /run/mysqld
    chown mysql:mysql /run/mysqld
    if [ ! -d /var/lib/mysql/mysql ]; then
        mariadb-install-db --user=mysql --datadir=/var/lib/mysql >/dev/null
    fi
    # mysqld_safe stays in the foreground and restarts the server if it dies: run it detached.
    setsid nohup mysqld_safe --user=mysql >/var/log/mysqld_safe.out 2>&1 < /dev/null &
    for _ in $(seq 1 60); do
        mariadb-admin ping --silent >/dev/null 2>&1 && break
        sleep 1
    done
    if ! mariadb-admin ping --silent >/dev/null 2>&1; then
        echo "setup-db: MariaDB did not start (see /var/log/mysqld_safe.out)" >&2
        exit 1
    fi
fi

mariadb -uroot <<'SQL'
CREATE DATABASE IF NOT EXISTS dbo CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
ALTER DATABASE dbo CHARACTER SET utf8mb4 COLLATE utf8mb4_unicode_ci;
CREATE USER IF NOT EXISTS 's07'@'localhost' IDENTIFIED BY 's07';
CREATE USER IF NOT EXISTS 's07'@'127.0.0.1' IDENTIFIED BY 's07';
GRANT ALL PRIVILEGES ON dbo.* TO 's07'@'localhost';
GRANT ALL PRIVILEGES ON dbo.* TO 's07'@'127.0.0.1';
FLUSH PRIVILEGES;
SQL

for f in "$ROOT"/stubs/sql/*.sql "$ROOT"/src/sql/*.sql; do
    [ -f "$f" ] || continue
    echo "setup-db: loading ${f#$ROOT/}"
    mariadb -uroot --default-character-set=utf8mb4 dbo < "$f"
done
echo "setup-db: database dbo ready"

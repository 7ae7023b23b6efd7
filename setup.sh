#!/bin/bash
# Installs Mono and MariaDB where missing, starts MariaDB with the setting that MySql.Data 6.9.5
# needs, and creates the database, its account and its tables. Safe to run again.
set -e
cd "$(dirname "$0")"
DB="${TITLES_DB:-titles}"

if ! command -v mono >/dev/null || ! command -v mariadb >/dev/null; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete mariadb-server
fi

# MySql.Data 6.9.5 cannot talk to MariaDB 10.10 and later without this.
cat > /etc/mysql/mariadb.conf.d/99-titles.cnf <<'CNF'
[mysqld]
old_mode=UTF8_IS_UTF8MB3,NO_NULL_COLLATION_IDS
CNF

if ! mariadb-admin ping >/dev/null 2>&1; then
    service mariadb start
fi

# The library connects over TCP as "titles", with no password.
mariadb <<SQL
CREATE DATABASE IF NOT EXISTS \`$DB\` CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'titles'@'localhost';
CREATE USER IF NOT EXISTS 'titles'@'127.0.0.1';
GRANT ALL ON \`$DB\`.* TO 'titles'@'localhost';
GRANT ALL ON \`$DB\`.* TO 'titles'@'127.0.0.1';
SQL
mariadb "$DB" < src/Data/TitlesSchema.sql

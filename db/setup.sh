#!/usr/bin/env bash
# Brings up MariaDB on this machine if it is not running, and creates the database (default
# datademon), its user datademon/datademon on localhost and the tables of db/schema.sql where
# they are not there yet. Usage: bash db/setup.sh [database]
set -e
db=${1:-datademon}
here=$(cd "$(dirname "$0")" && pwd)
if ! mysqladmin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null || service mysql start >/dev/null
fi
mysql <<SQL
CREATE DATABASE IF NOT EXISTS \`$db\`;
CREATE USER IF NOT EXISTS 'datademon'@'localhost' IDENTIFIED BY 'datademon';
CREATE USER IF NOT EXISTS 'datademon'@'127.0.0.1' IDENTIFIED BY 'datademon';
GRANT ALL ON \`$db\`.* TO 'datademon'@'localhost';
GRANT ALL ON \`$db\`.* TO 'datademon'@'127.0.0.1';
SQL
mysql "$db" < "$here/schema.sql"

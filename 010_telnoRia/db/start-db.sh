#!/usr/bin/env bash
# Starts MariaDB on localhost when it is not running, creates the telnoRia database and its user,
# loads db/schema.sql (tables and procedures; safe to load again) and sets the connection string
# where 010 reads it: HKCU\Software\BRAVINOR.COM\Applications\DBManager\ConnectionStrings, value
# "telnoRia" (Mono's registry), with DBManager\dbActiveDatabase naming it. Safe to run again.
# Flush() saves the keys now: Mono saves a new key from a timer or at exit, and csharp may die at exit first.
set -euo pipefail
here="$(cd "$(dirname "$0")" && pwd)"
DB_NAME="${TELNORIA_DB:-telnoria}"
DB_USER="${TELNORIA_DB_USER:-telnoria}"
DB_PASS="${TELNORIA_DB_PASSWORD:-telnoria}"
CONN_NAME="telnoRia"

if ! mysqladmin --user=root ping >/dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  [ -d /var/lib/mysql/mysql ] || mariadb-install-db --user=mysql --datadir=/var/lib/mysql >/dev/null
  (mysqld_safe --user=mysql --bind-address=127.0.0.1 >/dev/null 2>&1 &)
  for _ in $(seq 1 120); do mysqladmin --user=root ping >/dev/null 2>&1 && break; sleep 0.5; done
  mysqladmin --user=root ping >/dev/null
fi

mysql --user=root <<SQL
CREATE DATABASE IF NOT EXISTS \`${DB_NAME}\` CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS '${DB_USER}'@'localhost' IDENTIFIED BY '${DB_PASS}';
CREATE USER IF NOT EXISTS '${DB_USER}'@'127.0.0.1' IDENTIFIED BY '${DB_PASS}';
GRANT ALL PRIVILEGES ON \`${DB_NAME}\`.* TO '${DB_USER}'@'localhost';
GRANT ALL PRIVILEGES ON \`${DB_NAME}\`.* TO '${DB_USER}'@'127.0.0.1';
SQL
mysql --user=root "${DB_NAME}" < "${here}/schema.sql"

csharp -e "var k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@\"Software\\BRAVINOR.COM\\Applications\\DBManager\"); var c = k.CreateSubKey(\"ConnectionStrings\"); c.SetValue(\"${CONN_NAME}\", \"Server=127.0.0.1;Port=3306;Database=${DB_NAME};User ID=${DB_USER};Password=${DB_PASS}\"); k.SetValue(\"dbActiveDatabase\", \"${CONN_NAME}\"); c.Flush(); k.Flush();" >/dev/null
echo "telnoRia database ready on 127.0.0.1:3306 (${DB_NAME})"

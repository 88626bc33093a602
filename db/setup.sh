#!/bin/bash
# Starts MariaDB and makes database $1 (default h0553mt) for user h0553mt, loading schema.sql and
# sample.sql when it has no tables. With --reset as $2 the database is dropped and loaded anew.
set -e
DB=${1:-h0553mt}
HERE=$(cd "$(dirname "$0")" && pwd)
if ! mysqladmin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null || service mysql start >/dev/null
  for i in $(seq 30); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
fi
[ "$2" = "--reset" ] && mysql -e "DROP DATABASE IF EXISTS \`$DB\`"
mysql -e "CREATE DATABASE IF NOT EXISTS \`$DB\` CHARACTER SET utf8mb4;
  CREATE USER IF NOT EXISTS 'h0553mt'@'localhost' IDENTIFIED BY 'h0553mt';
  CREATE USER IF NOT EXISTS 'h0553mt'@'127.0.0.1' IDENTIFIED BY 'h0553mt';
  GRANT ALL ON \`$DB\`.* TO 'h0553mt'@'localhost';
  GRANT ALL ON \`$DB\`.* TO 'h0553mt'@'127.0.0.1';"
if [ "$(mysql -N -e "select count(*) from information_schema.tables where table_schema='$DB'")" = 0 ]; then
  mysql --default-character-set=utf8mb4 "$DB" < "$HERE/schema.sql"
  mysql --default-character-set=utf8mb4 "$DB" < "$HERE/sample.sql"
fi

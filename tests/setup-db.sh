#!/usr/bin/env bash
# Starts MariaDB with lower_case_table_names=1 and the sql_mode the code's SQL was written for, loads the
# catalogue schema and makes the account the tests use to create their model databases.
set -euo pipefail
cd "$(dirname "$0")/.."
printf '[mysqld]\nlower_case_table_names=1\nsql_mode=NO_ENGINE_SUBSTITUTION\n' > /etc/mysql/mariadb.conf.d/99-drare.cnf
service mariadb start >/dev/null 2>&1 || true
if [ "$(mysql -N -e 'select @@lower_case_table_names' 2>/dev/null)" != "1" ]; then
  # The setting takes a new data directory, which deletes every database: only on CI's fresh machine.
  [ -n "${CI:-}" ] || { echo "MariaDB needs a new data directory for lower_case_table_names=1; run with CI=1 to let this script make one (it deletes every database)" >&2; exit 1; }
  service mariadb stop >/dev/null 2>&1 || true
  rm -rf /var/lib/mysql/*
  mariadb-install-db --user=mysql >/dev/null
  service mariadb start >/dev/null
fi
mysql < src/Database/DORVANEX_USERS.sql
mysql -e "CREATE USER IF NOT EXISTS 'drare_test'@'localhost' IDENTIFIED BY 'drare_test'; GRANT ALL ON *.* TO 'drare_test'@'localhost' WITH GRANT OPTION;"

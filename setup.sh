#!/usr/bin/env bash
# Prepares a Debian 12 machine to build, run and test the system (rerunnable): Debian's packages,
# the MariaDB ODBC driver registered under a name that contains "MySQL" (the properties tool takes
# DBType MYSQL from it), MariaDB started here with lower_case_table_names=1, and the databases
# fenteno_certmgmt (the programs') and fenteno_certmgmt_test (the tests'), user certmgmt, schema loaded.
set -euo pipefail
cd "$(dirname "$0")"
SUDO=; [ "$(id -u)" = 0 ] || SUDO=sudo
PKGS="mono-complete xvfb xauth mariadb-server mariadb-client unixodbc odbc-mariadb libmariadb-java default-jdk-headless python3-aiosmtpd openssl xdotool"
if ! dpkg -s $PKGS >/dev/null 2>&1; then
  $SUDO apt-get update
  DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y --no-install-recommends $PKGS
fi
DRIVER="MySQL MariaDB Unicode"
if ! grep -q "^\[$DRIVER\]" /etc/odbcinst.ini; then
  printf '[%s]\nDriver=libmaodbc.so\nDescription=MariaDB Connector/ODBC for MySQL and MariaDB\n' "$DRIVER" > /tmp/certmgmt-driver.ini
  $SUDO odbcinst -i -d -f /tmp/certmgmt-driver.ini
fi
printf '[mysqld]\nlower_case_table_names=1\n' | $SUDO tee /etc/mysql/mariadb.conf.d/90-certmgmt.cnf >/dev/null
if ! $SUDO mariadb -N -e 'select @@lower_case_table_names' 2>/dev/null | grep -q 1; then
  $SUDO service mariadb restart >/dev/null
fi
for DB in fenteno_certmgmt fenteno_certmgmt_test; do
  $SUDO mariadb -e "CREATE DATABASE IF NOT EXISTS $DB CHARACTER SET utf8mb4;
    CREATE USER IF NOT EXISTS 'certmgmt'@'localhost' IDENTIFIED BY 'certmgmt';
    GRANT ALL ON $DB.* TO 'certmgmt'@'localhost';"
  if [ -z "$($SUDO mariadb -N -e "SHOW TABLES" $DB)" ]; then
    $SUDO mariadb $DB < database/schema.sql
  fi
done
echo "setup: MariaDB is running with databases fenteno_certmgmt and fenteno_certmgmt_test; ODBC driver {$DRIVER}"

#!/usr/bin/env bash
# Installs and starts what building, running and testing need (run as root; safe to run again):
# Mono, Xvfb, MariaDB and its ODBC connector under the driver name that the code asks for, and
# the schemas that ship with the code.
set -euo pipefail
cd "$(dirname "$0")"
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y mono-complete unixodbc odbc-mariadb mariadb-server xvfb xauth
if ! grep -q '^\[MySQL ODBC 8.4 ANSI Driver\]' /etc/odbcinst.ini; then
    printf '\n[MySQL ODBC 8.4 ANSI Driver]\nDriver=libmaodbc.so\nDescription=MariaDB Connector/ODBC\n' >> /etc/odbcinst.ini
fi
mysqladmin ping >/dev/null 2>&1 || service mariadb start
mysql -u root -e "ALTER USER root@localhost IDENTIFIED VIA mysql_native_password USING PASSWORD('') OR unix_socket"
mysql -u root < src/DraveVik/persiapanukk.sql
mysql -u root < src/SubscriberMaintenance/RD.sql

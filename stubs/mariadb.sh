#!/usr/bin/env bash
# Stand-in for the Oracle server: installs MariaDB where it is missing, starts it on this machine,
# creates the database MATE with its user, and loads db/schema.sql and a TRUNC function, which
# MariaDB lacks for numbers.
set -euo pipefail
cd "$(dirname "$0")/.."
command -v mariadbd >/dev/null || DEBIAN_FRONTEND=noninteractive apt-get install -y mariadb-server
if ! mariadb-admin ping --silent 2>/dev/null; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (setsid mariadbd-safe --user=mysql --skip-networking >/dev/null 2>&1 &)
  for i in $(seq 60); do mariadb-admin ping >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb -e "CREATE DATABASE IF NOT EXISTS MATE CHARACTER SET utf8mb4;
  CREATE USER IF NOT EXISTS 'mate'@'localhost' IDENTIFIED BY 'mate';
  GRANT ALL ON MATE.* TO 'mate'@'localhost';"
mariadb MATE < db/schema.sql
mariadb MATE -e "CREATE OR REPLACE FUNCTION TRUNC(n DECIMAL(38,10)) RETURNS DECIMAL(38,0) DETERMINISTIC RETURN TRUNCATE(n, 0)"

#!/bin/bash
# Stand-in for the suite's Oracle server: starts MariaDB on this machine if it is not running,
# creates the database MATE and its user, loads db/schema.sql in sql_mode ORACLE and the sample rows.
set -e
cd "$(dirname "$0")"
if ! mariadb-admin ping --silent >/dev/null 2>&1; then
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  (mariadbd-safe --user=mysql --bind-address=127.0.0.1 >/dev/null 2>&1 &)
  for i in $(seq 60); do mariadb-admin ping --silent >/dev/null 2>&1 && break; sleep 1; done
fi
mariadb -uroot <<'SQL'
DROP DATABASE IF EXISTS MATE;
CREATE DATABASE MATE CHARACTER SET utf8mb4;
CREATE USER IF NOT EXISTS 'mate'@'%' IDENTIFIED BY 'mate';
GRANT ALL ON MATE.* TO 'mate'@'%';
SQL
(echo "SET sql_mode = 'ORACLE';"; cat ../../db/schema.sql sample.sql) | mariadb -uroot --default-character-set=utf8mb4 MATE

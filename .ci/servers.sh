#!/usr/bin/env bash
# Installs and starts the database server the import tests read from (ServerImportTests), on
# 127.0.0.1: MariaDB with the database welritec_test and the user welritec (password welritec).
# Safe to run again: it starts only what is not running and creates only what is missing.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
dpkg -s mariadb-server >/dev/null 2>&1 || apt-get install -y -qq --no-install-recommends mariadb-server >/dev/null
mysqladmin ping >/dev/null 2>&1 || /etc/init.d/mariadb start >/dev/null
for i in $(seq 30); do mysqladmin ping >/dev/null 2>&1 && break; sleep 1; done
mysql <<'SQL'
CREATE DATABASE IF NOT EXISTS welritec_test;
CREATE USER IF NOT EXISTS 'welritec'@'127.0.0.1' IDENTIFIED BY 'welritec';
CREATE USER IF NOT EXISTS 'welritec'@'localhost' IDENTIFIED BY 'welritec';
GRANT ALL ON welritec_test.* TO 'welritec'@'127.0.0.1';
GRANT ALL ON welritec_test.* TO 'welritec'@'localhost';
SQL

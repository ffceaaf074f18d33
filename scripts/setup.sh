#!/usr/bin/env bash
# Installs what the site needs (Mono, its FastCGI server, MariaDB, nginx and windres from
# Debian; jQuery from npm), starts MariaDB and creates the database from the schema.
set -euo pipefail
cd "$(dirname "$0")/.."

packages="mono-runtime mono-devel mono-fastcgi-server4 mariadb-server nginx binutils-mingw-w64-x86-64"
if ! dpkg -s $packages >/dev/null 2>&1; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $packages
fi
(cd src && npm ci --no-audit --no-fund)

service mariadb start
mysql -e "CREATE DATABASE IF NOT EXISTS bloodbank;
          CREATE USER IF NOT EXISTS 'bloodbank'@'localhost' IDENTIFIED BY 'bloodbank';
          CREATE USER IF NOT EXISTS 'bloodbank'@'127.0.0.1' IDENTIFIED BY 'bloodbank';
          GRANT ALL ON bloodbank.* TO 'bloodbank'@'localhost';
          GRANT ALL ON bloodbank.* TO 'bloodbank'@'127.0.0.1';"
mysql bloodbank < src/App_Data/schema.sql

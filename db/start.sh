#!/usr/bin/env bash
# Inicia o MariaDB local com SSL e cria o banco weblurk_db, a conta da string de conexão e as tabelas.
set -e
cd "$(dirname "$0")"
command -v mysqld_safe >/dev/null || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mariadb-server openssl; }
if ! mysql -e 'select 1' >/dev/null 2>&1; then
  ssl=/var/lib/mysql-ssl
  mkdir -p /run/mysqld $ssl
  [ -f $ssl/cert.pem ] || openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=localhost -keyout $ssl/key.pem -out $ssl/cert.pem 2>/dev/null
  chown -R mysql:mysql /run/mysqld $ssl
  mysqld_safe --ssl-cert=$ssl/cert.pem --ssl-key=$ssl/key.pem >/dev/null 2>&1 &
  for i in $(seq 60); do mysql -e 'select 1' >/dev/null 2>&1 && break; sleep 1; done
fi
mysql <<'SQL'
CREATE DATABASE IF NOT EXISTS weblurk_db;
CREATE USER IF NOT EXISTS 'YOUR_DB_USER'@'localhost' IDENTIFIED BY 'YOUR_DB_PASSWORD';
CREATE USER IF NOT EXISTS 'YOUR_DB_USER'@'127.0.0.1' IDENTIFIED BY 'YOUR_DB_PASSWORD';
GRANT ALL ON weblurk_db.* TO 'YOUR_DB_USER'@'localhost', 'YOUR_DB_USER'@'127.0.0.1';
SQL
mysql weblurk_db < weblurk_db.sql

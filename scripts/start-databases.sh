#!/usr/bin/env bash
# Installs PostgreSQL and MariaDB from Debian's packages where missing, starts both on loopback, and
# makes on each the database contextmanager, owned by the user contextmanager (password
# contextmanager), loaded anew from src/Schema.PostgreSql.sql and src/Schema.MySql.sql.
set -euo pipefail
cd "$(dirname "$0")/.."

missing=()
for package in postgresql mariadb-server; do
  dpkg-query -W -f '${Status}' "$package" 2>/dev/null | grep -q "install ok installed" || missing+=("$package")
done
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
fi

# PostgreSQL: Debian's cluster listens on localhost only.
version=$(ls /usr/lib/postgresql | sort -n | tail -n 1)
pg_lsclusters -h | grep -q "^$version main " || pg_createcluster "$version" main >/dev/null
# Whether the server answers decides: a machine copied while it ran keeps pid files whose pid another
# process may now hold, so they go before the start.
if ! pg_isready -q; then
  rm -f "/var/lib/postgresql/$version/main/postmaster.pid" /var/run/postgresql/.s.PGSQL.*.lock
  pg_ctlcluster "$version" main start
fi
PGOPTIONS=--client-min-messages=warning runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 <<'SQL'
DROP DATABASE IF EXISTS contextmanager WITH (FORCE);
DROP ROLE IF EXISTS contextmanager;
CREATE ROLE contextmanager LOGIN PASSWORD 'contextmanager';
CREATE DATABASE contextmanager OWNER contextmanager;
SQL
PGPASSWORD=contextmanager psql -q -v ON_ERROR_STOP=1 -h localhost -U contextmanager -d contextmanager -f src/Schema.PostgreSql.sql

# MariaDB: Debian's server binds to 127.0.0.1 only.
if ! mariadb-admin ping --silent >/dev/null 2>&1; then
  service mariadb start >/dev/null
fi
mariadb <<'SQL'
DROP DATABASE IF EXISTS contextmanager;
CREATE DATABASE contextmanager;
CREATE OR REPLACE USER 'contextmanager'@'localhost' IDENTIFIED BY 'contextmanager';
GRANT ALL ON contextmanager.* TO 'contextmanager'@'localhost';
SQL
mariadb -u contextmanager -pcontextmanager -h localhost contextmanager < src/Schema.MySql.sql
echo "PostgreSQL and MariaDB are up with the database contextmanager."

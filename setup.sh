#!/usr/bin/env bash
# Installs from Debian what PelteRex and its tests need, starts PostgreSQL and CUPS, and creates
# the databases, their login and the tables. Run as root; it can be run again.
set -euo pipefail
cd "$(dirname "$0")"

export DEBIAN_FRONTEND=noninteractive
apt-get update -q
apt-get install -y -q --no-install-recommends mono-complete xvfb xauth postgresql \
    unixodbc odbc-postgresql cups printer-driver-cups-pdf

service postgresql start
service cups start
# The cups-pdf queue prints each job to a PDF file in ~/PDF.
until lpstat -r | grep -q "is running"; do sleep 1; done
lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 <<'SQL'
SELECT 'CREATE ROLE pelterex LOGIN PASSWORD ''pelterex'''
WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'pelterex') \gexec
SELECT 'CREATE DATABASE ' || name || ' OWNER pelterex' FROM (VALUES ('pelterex'), ('pelterex_test')) AS db(name)
WHERE NOT EXISTS (SELECT FROM pg_database WHERE datname = name) \gexec
SQL
# pelterex_test is the tests' own (tests/App.config).
for db in pelterex pelterex_test; do
    PGPASSWORD=pelterex PGOPTIONS="-c client_min_messages=warning" psql -q -v ON_ERROR_STOP=1 -h localhost -U pelterex -d $db -f src/schema.sql
done

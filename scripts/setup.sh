#!/bin/bash
# Installs what SK3003 needs on a clean machine, starts PostgreSQL and CUPS with a PDF printer,
# creates the database with its schema and builds the program and its tests.
set -e
cd "$(dirname "$0")/.."

need=""
for p in mono-complete xvfb xauth openbox postgresql cups printer-driver-cups-pdf fonts-ipafont-gothic poppler-utils; do
  dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi

# PostgreSQL stands in for the Oracle server.
pg_ctlcluster 15 main start 2>/dev/null || true
until su postgres -c "pg_isready -q"; do sleep 1; done
su postgres -c "psql -qtAc \"SELECT 1 FROM pg_roles WHERE rolname='sk3003'\"" | grep -q 1 ||
  su postgres -c "psql -qc \"CREATE ROLE sk3003 LOGIN PASSWORD 'sk3003'\""
# sk3003 is the program's database, sk3003_test the one the tests fill with their own data.
for db in sk3003 sk3003_test; do
  if ! su postgres -c "psql -qtAc \"SELECT 1 FROM pg_database WHERE datname='$db'\"" | grep -q 1; then
    su postgres -c "createdb -O sk3003 $db"
    PGPASSWORD=sk3003 psql -q -h localhost -U sk3003 -d $db -v ON_ERROR_STOP=1 -f src/DB/SK3003.sql
  fi
done

# CUPS with the PDF queue as the default printer: a printed page lands as a PDF in $HOME/PDF.
pgrep -x cupsd >/dev/null || cupsd
until lpstat -r >/dev/null 2>&1; do sleep 1; done
# A second queue, PDF2, to choose in the report settings.
for q in PDF PDF2; do
  lpstat -p $q >/dev/null 2>&1 || lpadmin -p $q -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E
done
lpadmin -d PDF

dotnet build src/SK3003.vbproj -nologo -v q

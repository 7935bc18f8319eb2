#!/bin/sh
# Stand-in for the office's SQL Server: starts a PostgreSQL cluster "alrilor" on this machine
# (port 55432, or ALRILOR_DB_PORT), installing PostgreSQL first when it is absent, and creates the
# role alrilor (password alrilor), a role for this user of the operating system that signs in
# without a password (the stand-in for Integrated Security=SSPI), and the database alrilor with the
# schema of schema.sql. An existing database is kept. Run as root.
set -e
PORT=${ALRILOR_DB_PORT:-55432}
HERE=$(cd "$(dirname "$0")" && pwd)
OSUSER=$(id -un)
if ! ls /usr/share/postgresql/*/extension/citext.control >/dev/null 2>&1; then
    apt-get update >/dev/null
    DEBIAN_FRONTEND=noninteractive apt-get install -y postgresql postgresql-contrib >/dev/null
fi
VER=$(ls /usr/lib/postgresql | sort -n | tail -n 1)
if ! pg_lsclusters -h | awk '{print $1 " " $2}' | grep -qx "$VER alrilor"; then
    pg_createcluster "$VER" alrilor -p "$PORT" >/dev/null
    cat > "/etc/postgresql/$VER/alrilor/pg_hba.conf" <<HBA
local all postgres peer
host alrilor "$OSUSER" 127.0.0.1/32 trust
host alrilor "$OSUSER" ::1/128 trust
host all all 127.0.0.1/32 scram-sha-256
host all all ::1/128 scram-sha-256
HBA
fi
pg_ctlcluster "$VER" alrilor status >/dev/null 2>&1 || pg_ctlcluster "$VER" alrilor start
PORT=$(pg_lsclusters -h | awk -v v="$VER" '$1 == v && $2 == "alrilor" {print $3}')
cd /
admin() { runuser -u postgres -- psql -p "$PORT" -v ON_ERROR_STOP=1 -qtA "$@"; }
[ -n "$(admin -c "SELECT 1 FROM pg_roles WHERE rolname = 'alrilor'")" ] ||
    admin -c "CREATE ROLE alrilor LOGIN PASSWORD 'alrilor'"
[ -n "$(admin -c "SELECT 1 FROM pg_roles WHERE rolname = '$OSUSER'")" ] ||
    admin -c "CREATE ROLE \"$OSUSER\" LOGIN IN ROLE alrilor"
if [ -z "$(admin -c "SELECT 1 FROM pg_database WHERE datname = 'alrilor'")" ]; then
    admin -c "CREATE DATABASE alrilor OWNER alrilor"
    admin -c "ALTER DATABASE alrilor SET search_path = dbo, public" \
          -c "ALTER DATABASE alrilor SET datestyle = 'ISO, DMY'"
    PGPASSWORD=alrilor psql -h 127.0.0.1 -p "$PORT" -U alrilor -d alrilor -v ON_ERROR_STOP=1 -q \
        -f "$HERE/schema.sql"
fi

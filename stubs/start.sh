#!/usr/bin/env bash
# Starts the stand-ins (see README): a PostgreSQL 15 cluster on 127.0.0.1 with Optima's company and
# configuration databases (created with the sample data on the first start), and Hosty, the licence
# server and Grodno API stand-in. Hosty must be built (dotnet build at the top).
set -e
cd "$(dirname "$0")"
. ./ustawienia.sh
PG=/usr/lib/postgresql/15/bin
jako_postgres() { if [ "$(id -u)" = 0 ]; then runuser -u postgres -- "$@"; else "$@"; fi; }

if [ ! -f "$PG_DANE/PG_VERSION" ]; then
    mkdir -p "$PG_DANE"
    [ "$(id -u)" = 0 ] && chown postgres "$PG_DANE"
    jako_postgres "$PG/initdb" -D "$PG_DANE" -A trust -U postgres -E UTF8 --locale=C.UTF-8 >/dev/null
fi
if ! jako_postgres "$PG/pg_ctl" -D "$PG_DANE" status >/dev/null 2>&1; then
    jako_postgres "$PG/pg_ctl" -D "$PG_DANE" -w -l "$PG_DANE/serwer.log" \
        -o "-p $PG_PORT -k /tmp -c listen_addresses=127.0.0.1" start >/dev/null
fi

sql() { psql -h 127.0.0.1 -p "$PG_PORT" -v ON_ERROR_STOP=1 -q -X "$@"; }
sql -U postgres -d postgres -tAc "SELECT 1 FROM pg_roles WHERE rolname = 'optima'" | grep -q 1 \
    || sql -U postgres -d postgres -c "CREATE ROLE optima LOGIN"
for baza in optima_firma optima_konfiguracja; do
    if ! sql -U postgres -d postgres -tAc "SELECT 1 FROM pg_database WHERE datname = '$baza'" | grep -q 1; then
        sql -U postgres -d postgres -c "CREATE DATABASE $baza OWNER optima"
        if [ $baza = optima_firma ]; then
            sql -U optima -d $baza -f baza/firma.sql -f baza/dane.sql
        else
            sql -U optima -d $baza -f baza/konfiguracja.sql
        fi
    fi
done

if ! { [ -f /tmp/jk-hosty.pid ] && kill -0 "$(cat /tmp/jk-hosty.pid)" 2>/dev/null; }; then
    nohup mono Hosty/bin/Debug/net48/Hosty.exe "$LICENCJA_PORT" "$GRODNO_PORT" grodno/cennik.xml \
        "$GRODNO_LOGIN" "$GRODNO_HASLO" >/tmp/jk-hosty.log 2>&1 &
    echo $! >/tmp/jk-hosty.pid
    sleep 1
fi
echo "Stand-ins: PostgreSQL 127.0.0.1:$PG_PORT, licence http://127.0.0.1:$LICENCJA_PORT/licencja/, Grodno http://127.0.0.1:$GRODNO_PORT/cennik/"

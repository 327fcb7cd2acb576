#!/usr/bin/env bash
# Stops the stand-ins that start.sh started; the databases stay for the next start.
cd "$(dirname "$0")"
. ./ustawienia.sh
[ -f /tmp/jk-hosty.pid ] && kill "$(cat /tmp/jk-hosty.pid)" 2>/dev/null; rm -f /tmp/jk-hosty.pid
if [ "$(id -u)" = 0 ]; then
    runuser -u postgres -- /usr/lib/postgresql/15/bin/pg_ctl -D "$PG_DANE" -m fast stop
else
    /usr/lib/postgresql/15/bin/pg_ctl -D "$PG_DANE" -m fast stop
fi

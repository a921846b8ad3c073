#!/usr/bin/env bash
# Stops what scripts/start.sh started: nginx and fastcgi-mono-server4 by their process ids, then
# PostgreSQL.
cd "$(dirname "$0")/.."
[ -f run/nginx.pid ] && kill "$(cat run/nginx.pid)" 2>/dev/null
[ -f run/fastcgi.pid ] && kill "$(cat run/fastcgi.pid)" 2>/dev/null
rm -f run/nginx.pid run/fastcgi.pid
pg_ctlcluster 15 main stop 2>/dev/null
exit 0

#!/usr/bin/env bash
# Builds the site and starts it: PostgreSQL (role, database and schema), fastcgi-mono-server4 and
# nginx on 127.0.0.1. scripts/stop.sh stops what this started.
set -euo pipefail
cd "$(dirname "$0")/.."
ROOT=$PWD
RUN=$ROOT/run
PORT=${DIET_PORT:-8080}
FASTCGI_PORT=${DIET_FASTCGI_PORT:-9000}
mkdir -p "$RUN" site/js site/App_Data
for pid in "$RUN"/nginx.pid "$RUN"/fastcgi.pid; do   # started before: start again
  [ -f "$pid" ] && kill "$(cat "$pid")" 2>/dev/null && sleep 1
  rm -f "$pid"
done

dotnet build src/App.vbproj -nologo -v q
dotnet build stubs/SignIn/SignIn.vbproj -nologo -v q
[ -f node_modules/jquery/dist/jquery.min.js ] || npm install --no-audit --no-fund
cp node_modules/jquery/dist/jquery.min.js site/js/

pg_ctlcluster 15 main start 2>/dev/null || pg_ctlcluster 15 main status >/dev/null
psql_admin() { runuser -u postgres -- psql -qtAX "$@"; }
[ "$(psql_admin -c "SELECT 1 FROM pg_roles WHERE rolname='dietbooking'")" = 1 ] ||
  psql_admin -c "CREATE ROLE dietbooking LOGIN PASSWORD 'dietbooking'"
[ "$(psql_admin -c "SELECT 1 FROM pg_database WHERE datname='dietbooking'")" = 1 ] ||
  runuser -u postgres -- createdb -O dietbooking dietbooking
PGPASSWORD=dietbooking PGOPTIONS=--client-min-messages=warning psql -qX -h 127.0.0.1 -U dietbooking -d dietbooking -v ON_ERROR_STOP=1 -f db/schema.sql >/dev/null

cat > "$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $RUN/client_temp;
    proxy_temp_path $RUN/proxy_temp;
    fastcgi_temp_path $RUN/fastcgi_temp;
    uwsgi_temp_path $RUN/uwsgi_temp;
    scgi_temp_path $RUN/scgi_temp;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/site;
        location ~ ^/(css|js|Img|img|jqueryui)/ { }
        location / {
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF

export MONO_IOMAP=all
nohup fastcgi-mono-server4 /applications=/:"$ROOT/site" /socket=tcp:127.0.0.1:$FASTCGI_PORT \
  >"$RUN/fastcgi.log" 2>&1 &
echo $! >"$RUN/fastcgi.pid"
nginx -c "$RUN/nginx.conf"

for _ in $(seq 1 60); do
  code=$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$PORT/NS/DietBooking.aspx?CallFrom=DTDietbooking&Cmodule=DT" || true)
  [ "$code" = 200 ] && break
  sleep 1
done
echo "Diet booking page: http://127.0.0.1:$PORT/NS/DietBooking.aspx?pt_no=PT0001&IpNo=IP0001&Cmodule=NS"

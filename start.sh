#!/usr/bin/env bash
# Builds the page and starts the site on 127.0.0.1: PostgreSQL with db/schema.sql and db/demo.sql
# loaded afresh, the page under fastcgi-mono-server4, and nginx in front of it on PORT (default
# 8080; FCGI_PORT, default 9000, is the Mono server's). Installs what the machine lacks.
set -euo pipefail
ROOT=$(cd "$(dirname "$0")" && pwd)
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
RUN=$ROOT/.run

if ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null || ! command -v pg_ctlcluster >/dev/null; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-fastcgi-server4 nginx-light postgresql
fi
dotnet build "$ROOT/src/App.vbproj" -nologo -v q

CLUSTER=$(pg_lsclusters -h | awk 'NR==1 {print $1, $2}')
pg_ctlcluster $CLUSTER status >/dev/null || pg_ctlcluster $CLUSTER start
cd /tmp  # a folder that the postgres user may read, for runuser
runuser -u postgres -- psql -qtc "SELECT 1 FROM pg_roles WHERE rolname = 'emr'" | grep -q 1 ||
    runuser -u postgres -- psql -qc "CREATE ROLE emr LOGIN PASSWORD 'emr'"
runuser -u postgres -- psql -qtc "SELECT 1 FROM pg_database WHERE datname = 'emr'" | grep -q 1 ||
    runuser -u postgres -- createdb -O emr emr
PGPASSWORD=emr PGOPTIONS="-c client_min_messages=warning" psql -h 127.0.0.1 -U emr -d emr -q -v ON_ERROR_STOP=1 -f "$ROOT/db/schema.sql" -f "$ROOT/db/demo.sql"

mkdir -p "$RUN"
for pid in "$RUN"/*.pid; do [ -f "$pid" ] && kill "$(cat "$pid")" 2>/dev/null || true; done
sleep 1
cat > "$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
    access_log off;
    client_body_temp_path $RUN/body;
    fastcgi_temp_path $RUN/fastcgi;
    proxy_temp_path $RUN/proxy;
    uwsgi_temp_path $RUN/uwsgi;
    scgi_temp_path $RUN/scgi;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
        }
    }
}
CONF
# Mono's ASP.NET finds the stand-in vbnc on the PATH.
PATH="$ROOT/stubs:$PATH" nohup fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:$FCGI_PORT \
    >"$RUN/fastcgi.log" 2>&1 &
echo $! >"$RUN/fastcgi.pid"
nginx -c "$RUN/nginx.conf"

PAGE="http://127.0.0.1:$PORT/EMR/DrugScheduleStatus.aspx?PT_NO=P1001&IPNO=IP2001"
# The first request compiles the page; without a session it ends in a redirect to sign-in.
for _ in $(seq 120); do
    [ "$(curl -s -o /dev/null -w '%{http_code}' "$PAGE")" = 302 ] && { echo "$PAGE"; exit 0; }
    sleep 1
done
echo "the site did not start: see $RUN/fastcgi.log" >&2
exit 1

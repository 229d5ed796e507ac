#!/usr/bin/env bash
# Builds the site, starts PostgreSQL (creating the database the first time), the Mono FastCGI host
# and nginx on 127.0.0.1:8080, and prints the sign-in link that opens the screen.
# With RESET_DB=1 the database is made anew first.
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"
run="$root/run"
mkdir -p "$run"
for pid in "$run"/*.pid; do [ -f "$pid" ] && kill "$(cat "$pid")" 2>/dev/null || true; rm -f "$pid"; done
sleep 1
dotnet build "$root/src/App.vbproj" -nologo -v q

pg_ctlcluster 15 main status >/dev/null 2>&1 || pg_ctlcluster 15 main start -- -o "-c listen_addresses=127.0.0.1"
sql() { runuser -u postgres -- psql -qtAc "$1"; }
[ "${RESET_DB:-}" = 1 ] && sql "DROP DATABASE IF EXISTS hospital WITH (FORCE)"
[ -n "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'hospital'")" ] || sql "CREATE ROLE hospital LOGIN PASSWORD 'hospital'"
if [ -z "$(sql "SELECT 1 FROM pg_database WHERE datname = 'hospital'")" ]; then
    sql "CREATE DATABASE hospital OWNER hospital"
    PGPASSWORD=hospital psql -q -h 127.0.0.1 -U hospital -d hospital -v ON_ERROR_STOP=1 -f "$root/src/App_Data/schema.sql" -f "$root/stubs/sample-data.sql"
fi

MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$root/src/" /socket=tcp:127.0.0.1:9123 >"$run/fastcgi.log" 2>&1 &
echo $! >"$run/fastcgi.pid"
cat >"$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:8080;
        root $root/src;
        location / {
            fastcgi_pass 127.0.0.1:9123;
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
nginx -c "$run/nginx.conf" -p "$run"
for i in $(seq 60); do
    [ "$(curl -s -o /dev/null -w "%{http_code}" http://127.0.0.1:8080/Login.aspx)" = 200 ] && break
    sleep 1
done
echo "Open: http://127.0.0.1:8080/Login.aspx?UserCode=CASH1&HoCode=01&OpCounter=OPC&IpCounter=IPC&CounterCode=BLC&PHCounter=PHC&BLCode=B1&ReturnUrl=%2FOP%2FAdvanceRefund.aspx%3FModule%3DOP"

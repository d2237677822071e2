#!/usr/bin/env bash
# Builds the item search and serves it: PostgreSQL, fastcgi-mono-server4 on src/, nginx on 127.0.0.1:$PORT.
#   ./run.sh        serves until stopped (Ctrl+C)
#   ./run.sh test   runs the tests against the started site, stops what it started and exits with their result
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/.run
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-9000}
export ITEMSEARCH_URL=${ITEMSEARCH_URL:-http://127.0.0.1:$PORT}

missing=()
for package in mono-devel mono-fastcgi-server4 nginx-light postgresql binutils-mingw-w64-x86-64 chromium; do
    dpkg -s "$package" >/dev/null 2>&1 || missing+=("$package")
done
if [ ${#missing[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
fi
(cd src && npm install --no-audit --no-fund --silent)
dotnet build src/App.vbproj -nologo -v q

mkdir -p "$RUN"
started=()
stop() {
    for pid in "${started[@]}"; do kill "$pid" 2>/dev/null || true; done
    [ -f "$RUN/nginx.pid" ] && nginx -p "$RUN" -c "$RUN/nginx.conf" -s stop 2>/dev/null || true
    [ -n "${pg_started:-}" ] && pg_ctlcluster "$PG_VERSION" main stop || true
}
trap stop EXIT

PG_VERSION=$(ls /etc/postgresql | sort -n | tail -1)
if ! pg_ctlcluster "$PG_VERSION" main status >/dev/null 2>&1; then
    pg_ctlcluster "$PG_VERSION" main start
    pg_started=1
fi
# the tests read the sample data as it stands: they start from a new database
[ "${1:-}" = test ] && su postgres -c "dropdb --if-exists itemsearch"
if [ -z "$(su postgres -c "psql -tAc \"SELECT 1 FROM pg_database WHERE datname = 'itemsearch'\"")" ]; then
    su postgres -c "psql -qc \"CREATE ROLE itemsearch LOGIN PASSWORD 'itemsearch'\"" 2>/dev/null || true
    su postgres -c "createdb -O itemsearch itemsearch"
    for file in src/App_Data/schema.sql stubs/sample-data.sql; do
        PGPASSWORD=itemsearch psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U itemsearch -d itemsearch -f "$file"
    done
fi

cat > "$RUN/nginx.conf" <<CONF
worker_processes 1;
error_log $RUN/nginx-error.log;
pid $RUN/nginx.pid;
events {}
http {
    access_log off;
    client_body_temp_path $RUN;
    fastcgi_temp_path $RUN;
    server {
        listen 127.0.0.1:$PORT;
        root $ROOT/src;
        location /App_Data { deny all; }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$ROOT/src/" /socket=tcp:127.0.0.1:"$FASTCGI_PORT" > "$RUN/fastcgi.log" 2>&1 &
started+=($!)
nginx -p "$RUN" -c "$RUN/nginx.conf"
for _ in $(seq 60); do
    curl -s -o /dev/null "$ITEMSEARCH_URL/Login.aspx" && break
    sleep 1
done

if [ "${1:-}" = test ]; then
    dotnet test tests/Tests.vbproj -nologo
else
    echo "Serving the item search at $ITEMSEARCH_URL/PharmacyStore/ItemSearch.aspx (Ctrl+C stops it)"
    wait "${started[0]}"
fi

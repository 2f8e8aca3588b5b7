#!/usr/bin/env bash
# Starts the program: PostgreSQL with the database loaded from db/, the build if needed,
# fastcgi-mono-server4 and nginx. Then it opens at http://127.0.0.1:${PORT:-8080}/LogIn.aspx
#   RESET_DB=1 ./start.sh   drops and reloads the database
#   BUILD=1 ./start.sh      rebuilds the site
#   PORT, FCGI_PORT, DB_NAME  other ports and database (Web.config must name that database)
set -euo pipefail
cd "$(dirname "$0")"
TOP=$(pwd)
PORT=${PORT:-8080}
FCGI=${FCGI_PORT:-9000}
RUN=${RUN_DIR:-/tmp/cobranza-$PORT}
DB=${DB_NAME:-cobranza}
export MONO_IOMAP=all

# PostgreSQL
PGV=$(ls /usr/lib/postgresql | sort -n | tail -1)
pg_lsclusters -h | grep -q "^$PGV main" || pg_createcluster "$PGV" main >/dev/null
pg_ctlcluster "$PGV" main start 2>/dev/null || true
for i in $(seq 30); do pg_isready -h 127.0.0.1 -q && break; sleep 1; done
psql_su() { su postgres -c "psql -v ON_ERROR_STOP=1 -q $*"; }
if [ "${RESET_DB:-0}" = 1 ]; then psql_su "-c 'DROP DATABASE IF EXISTS $DB WITH (FORCE)'"; fi
psql_su "-tc \"SELECT 1 FROM pg_roles WHERE rolname='cobranza'\"" | grep -q 1 \
  || psql_su "-c \"CREATE ROLE cobranza LOGIN PASSWORD 'cobranza'\""
if ! psql_su "-tc \"SELECT 1 FROM pg_database WHERE datname='$DB'\"" | grep -q 1; then
  psql_su "-c 'CREATE DATABASE $DB OWNER cobranza'"
  for f in db/*.sql; do PGPASSWORD=cobranza psql -v ON_ERROR_STOP=1 -q -h 127.0.0.1 -U cobranza -d $DB -f "$f"; done
fi

# Build
if [ "${BUILD:-0}" = 1 ] || [ ! -f src/bin/App.dll ]; then dotnet build src/App.vbproj -nologo -v q; fi
mkdir -p src/Salida src/Correo

# Site
mkdir -p "$RUN"
[ -f "$RUN/fcgi.pid" ] && kill "$(cat "$RUN/fcgi.pid")" 2>/dev/null || true
[ -f "$RUN/nginx.pid" ] && kill "$(cat "$RUN/nginx.pid")" 2>/dev/null || true
sleep 1
nohup fastcgi-mono-server4 /applications=/:"$TOP/src" /socket=tcp:127.0.0.1:$FCGI > "$RUN/fcgi.log" 2>&1 &
echo $! > "$RUN/fcgi.pid"
sed -e "s#@RUN@#$RUN#g" -e "s#@PORT@#$PORT#g" -e "s#@FCGI@#$FCGI#g" -e "s#@SRC@#$TOP/src#g" conf/nginx.conf > "$RUN/nginx.conf"
nginx -c "$RUN/nginx.conf"
for i in $(seq 120); do
  code=$(curl -s -o /dev/null -w '%{http_code}' "http://127.0.0.1:$PORT/LogIn.aspx" || true)
  [ "$code" = 200 ] && { echo "Site up: http://127.0.0.1:$PORT/LogIn.aspx"; exit 0; }
  sleep 1
done
echo "The site did not answer; see $RUN/fcgi.log" >&2
exit 1

#!/usr/bin/env bash
# Starts the portal at http://127.0.0.1:8080/PP/Login.aspx: installs what is missing, builds, starts
# PostgreSQL (adding what is missing of db/schema.sql to the database "portal"), fastcgi-mono-server4 on 127.0.0.1:9000 and nginx.
set -euo pipefail
cd "$(dirname "$0")"
mkdir -p .run

need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v fastcgi-mono-server4 >/dev/null || need+=(mono-fastcgi-server4)
command -v nginx >/dev/null || need+=(nginx-light)
ls /usr/lib/postgresql/*/bin/postgres >/dev/null 2>&1 || need+=(postgresql)
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${need[@]}"
fi

# Front-end files from npm, at the paths the page links.
npm ci --no-audit --no-fund
mkdir -p src/jqueryui/js src/PP/js src/PP/CSS src/PP/datatables
cp node_modules/jquery/jquery.js src/jqueryui/js/jquery-1.9.0.js
cp node_modules/jquery-ui-dist/jquery-ui.js src/PP/js/jquery-ui-1.10.0.custom.js
cp node_modules/jquery-ui-dist/jquery-ui.css src/PP/CSS/jquery-ui-1.10.0.custom.css
cp -r node_modules/jquery-ui-dist/images src/PP/CSS/
cp -r node_modules/datatables/media/js node_modules/datatables/media/css node_modules/datatables/media/images src/PP/datatables/

dotnet build src/App.vbproj -nologo -v q

read -r version cluster _ < <(pg_lsclusters -h | head -n 1)
pg_ctlcluster "$version" "$cluster" status >/dev/null || pg_ctlcluster "$version" "$cluster" start
sql() { runuser -u postgres -- psql -tAc "$1"; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'portal'")" = 1 ] || sql "CREATE ROLE portal LOGIN PASSWORD 'portal'"
[ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'portal'")" = 1 ] || sql "CREATE DATABASE portal OWNER portal"
PGPASSWORD=portal psql -q -h 127.0.0.1 -U portal -d portal -v ON_ERROR_STOP=1 -c "SET client_min_messages = warning" -f db/schema.sql

[ -f .run/mono.pid ] && kill "$(cat .run/mono.pid)" 2>/dev/null && sleep 1
[ -f .run/nginx.pid ] && kill "$(cat .run/nginx.pid)" 2>/dev/null && sleep 1
setsid nohup fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 > .run/mono.log 2>&1 < /dev/null &
echo $! > .run/mono.pid
nginx -p "$PWD/" -c "$PWD/conf/nginx.conf"

url=http://127.0.0.1:8080/PP/Login.aspx
for _ in $(seq 60); do
  if curl -sf -o /dev/null "$url"; then echo "The portal is up: $url"; exit 0; fi
  sleep 1
done
echo "The portal did not answer at $url; see .run/mono.log" >&2
exit 1

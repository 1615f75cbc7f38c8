#!/usr/bin/env bash
# ./run.sh: builds and serves the site on http://127.0.0.1:$PORT until Ctrl-C.
# ./run.sh test: the same, then runs the tests and stops what it started.
set -eu
cd "$(dirname "$0")"
PORT=${PORT:-8080} FCGI_PORT=${FCGI_PORT:-9000} RUN=${RUN:-$PWD/.run}
export CS=$(sed -n 's/.*connectionString="\([^"]*\)".*/\1/p' src/web.config) SITE=http://127.0.0.1:$PORT
DB_PORT=$(echo "$CS" | sed 's/.*port=\([0-9]*\).*/\1/') DB=$(echo "$CS" | sed 's/.*database=\([^;]*\).*/\1/')
PKGS="mariadb-server nginx-light mono-fastcgi-server4 mono-mcs"
dpkg -s $PKGS >/dev/null 2>&1 || { apt-get update -qq; DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $PKGS >/dev/null; }
dotnet build src/App.vbproj
dotnet build stubs/SignIn/SignIn.vbproj
ln -sf ../stubs/SignIn/SignIn.aspx src/SignIn.aspx
mkdir -p "$RUN"
trap 'kill $(jobs -p) 2>/dev/null; wait' EXIT
[ -d "$RUN/db" ] || { mariadb-install-db --no-defaults --datadir="$RUN/db" --auth-root-authentication-method=normal >/dev/null; NEW=1; }
mariadbd --no-defaults --datadir="$RUN/db" --user=root --bind-address=127.0.0.1 --port=$DB_PORT --socket="$RUN/db.sock" 2>"$RUN/db.log" &
until mariadb-admin -S "$RUN/db.sock" ping >/dev/null 2>&1; do kill -0 $!; sleep 1; done
[ -z "${NEW-}" ] || { mariadb -S "$RUN/db.sock" -e "CREATE DATABASE $DB CHARACTER SET utf8mb4"; mariadb -S "$RUN/db.sock" $DB < db/schema.sql; }
fastcgi-mono-server4 /applications=/:$PWD/src /socket=tcp:127.0.0.1:$FCGI_PORT >"$RUN/site.log" 2>&1 &
cat >"$RUN/nginx.conf" <<EOF
daemon off; pid $RUN/nginx.pid; events {}
http { access_log off; server { listen 127.0.0.1:$PORT; location / {
  include /etc/nginx/fastcgi_params; fastcgi_param SCRIPT_FILENAME $PWD/src\$fastcgi_script_name;
  fastcgi_param PATH_INFO ""; fastcgi_pass 127.0.0.1:$FCGI_PORT; } } }
EOF
nginx -e "$RUN/nginx.log" -c "$RUN/nginx.conf" &
echo "Sign in at $SITE/SignIn.aspx"
if [ "${1-}" = test ]; then dotnet test tests; else wait; fi

#!/usr/bin/env bash
# bash run.sh: builds, starts MariaDB, fastcgi-mono-server4 and nginx on 127.0.0.1 and serves the page until stopped.
# bash run.sh test: the same, then runs the tests and stops what it started.
set -e
cd "$(dirname "$0")"
SRC=$PWD/src PORT=8080 RUN=$(mktemp -d)
need=
for c in fastcgi-mono-server4:mono-fastcgi-server4 nginx:nginx-light mariadbd:mariadb-server mcs:mono-devel; do
    command -v ${c%%:*} >/dev/null || need="$need ${c#*:}"
done
[ -z "$need" ] || { apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $need; }
dotnet build src/App.vbproj
trap 'kill $(jobs -p) 2>/dev/null; wait; rm -rf "$RUN"' EXIT
mariadb-install-db --datadir="$RUN/db" --user=root >/dev/null
mariadbd --datadir="$RUN/db" --socket="$RUN/sock" --port=3307 --bind-address=127.0.0.1 --user=root 2>"$RUN/db.log" &
until mariadb -S "$RUN/sock" -uroot -e '' 2>/dev/null; do sleep 1; done
mariadb -S "$RUN/sock" -uroot -e "CREATE DATABASE pos; CREATE USER pos@localhost IDENTIFIED BY 'pos'; GRANT ALL ON pos.* TO pos@localhost"
mariadb -S "$RUN/sock" -uroot pos <src/schema.sql
fastcgi-mono-server4 /applications=/:"$SRC" /socket=tcp:127.0.0.1:9000 >"$RUN/fastcgi.log" 2>&1 &
cat >"$RUN/nginx.conf" <<CONF
daemon off; pid $RUN/nginx.pid; error_log stderr;
events {}
http { access_log off; server { listen 127.0.0.1:$PORT; location / { root $SRC; fastcgi_pass 127.0.0.1:9000;
    include /etc/nginx/fastcgi_params; fastcgi_param PATH_INFO ""; fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name; } } }
CONF
nginx -c "$RUN/nginx.conf" &
export SITE_ROOT=$SRC SITE_URL=http://127.0.0.1:$PORT/LinkBuzzeBeeSetting.aspx
if [ "$1" = test ]; then dotnet test tests; else echo "Serving $SITE_URL (Ctrl-C stops)"; wait; fi

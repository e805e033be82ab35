#!/bin/bash
# Starts the site (built with `dotnet build samm.sln`) on http://127.0.0.1:PORT/ until stopped:
# fastcgi-mono-server4 on 127.0.0.1:PUERTO_FCGI (default PORT+1) behind nginx on 127.0.0.1:PORT.
# Usage: ./start.sh [PORT] [--nueva]   (PORT defaults to 8080; --nueva recreates the database)
# The database web/App_Data/samm.db is made from db/schema.sql and db/seed.sql when it is missing.
set -e
cd "$(dirname "$0")"
RAIZ=$PWD
PUERTO=8080
for a in "$@"; do
  case "$a" in
    --nueva) rm -f web/App_Data/samm.db ;;
    *) PUERTO=$a ;;
  esac
done
PUERTO_FCGI=${PUERTO_FCGI:-$((PUERTO + 1))}

mkdir -p web/App_Data
if [ ! -f web/App_Data/samm.db ]; then
  cat db/schema*.sql db/seed*.sql | sqlite3 web/App_Data/samm.db
fi

TRABAJO=$(mktemp -d /tmp/samm-sitio.XXXXXX)
USUARIO=""
[ "$(id -u)" = 0 ] && USUARIO="user root;"
cat > "$TRABAJO/nginx.conf" <<CONF
$USUARIO
worker_processes 1;
daemon off;
pid $TRABAJO/nginx.pid;
error_log $TRABAJO/error.log;
events { worker_connections 64; }
http {
  access_log off;
  client_body_temp_path $TRABAJO/cuerpo;
  fastcgi_temp_path $TRABAJO/fastcgi;
  proxy_temp_path $TRABAJO/proxy;
  uwsgi_temp_path $TRABAJO/uwsgi;
  scgi_temp_path $TRABAJO/scgi;
  server {
    listen 127.0.0.1:$PUERTO;
    charset utf-8;
    root $RAIZ/web;
    location / {
      fastcgi_pass 127.0.0.1:$PUERTO_FCGI;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
CONF

trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$TRABAJO"' EXIT
trap 'exit 0' INT TERM
export MONO_IOMAP=all
fastcgi-mono-server4 /applications=/:"$RAIZ/web/" /socket=tcp:127.0.0.1:$PUERTO_FCGI &
nginx -c "$TRABAJO/nginx.conf" &
echo "Site at http://127.0.0.1:$PUERTO/"
wait

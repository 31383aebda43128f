#!/usr/bin/env bash
# Serves the site on 127.0.0.1: builds it if needed, makes the databases that are missing from their
# schema files, starts fastcgi-mono-server4 behind nginx and prints the address of the home page.
# SITE (the site folder), PORT (nginx) and FCGI_PORT may be set; the pids are kept in $SITE/run.
set -euo pipefail
cd "$(dirname "$0")"
[ -n "${SITE:-}" ] || { [ -f site/bin/App.dll ] || dotnet build App.vbproj > /dev/null; SITE=site; }
SITE=$(realpath "$SITE")
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}
db="$SITE/freshydata/databases"
year=$(( $(date +%Y) + 543 ))
[ -f "$db/freshy$year.accdb" ] || sqlite3 "$db/freshy$year.accdb" < "$db/freshy.sql"
for n in 3 4; do
  [ -f "$db/FreshyForm$n.accdb" ] || sqlite3 "$db/FreshyForm$n.accdb" < "$db/FreshyForm$n.sql"
done
run="$SITE/run"
mkdir -p "$run"
cat > "$run/nginx.conf" <<EOF
user root;
worker_processes 1;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events { worker_connections 64; }
http {
  access_log off;
  client_max_body_size 8m;
  client_body_temp_path $run/body;
  fastcgi_temp_path $run/fastcgi;
  proxy_temp_path $run/proxy;
  uwsgi_temp_path $run/uwsgi;
  scgi_temp_path $run/scgi;
  server {
    listen 127.0.0.1:$PORT;
    root $SITE;
    location / {
      index Default.aspx;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
    }
  }
}
EOF
nohup fastcgi-mono-server4 /applications=/:"$SITE" /socket=tcp:127.0.0.1:"$FCGI_PORT" > "$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"
nginx -c "$run/nginx.conf" 2> /dev/null
echo "http://127.0.0.1:$PORT/Default.aspx"

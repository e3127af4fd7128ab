#!/usr/bin/env bash
# Builds and starts the site on loopback: the SQL Server stand-in (stubs/SqlServer), Mono's
# FastCGI server and nginx, then prints the sign-in URL and runs until stopped (Ctrl-C).
# Settings: SQL_PORT (14330), FCGI_PORT (9000), WEB_PORT (8080), SQL_DB (data/app.db).
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
export SQL_PORT=${SQL_PORT:-14330} FCGI_PORT=${FCGI_PORT:-9000} WEB_PORT=${WEB_PORT:-8080}
export SQL_DB=${SQL_DB:-$ROOT/data/app.db} SQL_SCHEMA=$ROOT/src/App_Data/schema.sql MONO_IOMAP=all
RUN=$ROOT/data/run-$WEB_PORT
mkdir -p "$RUN" "$(dirname "$SQL_DB")"
# The HTML editor of the memo fields (npm package ckeditor4, package.json), served at /admin/ckeditor/
[ -f node_modules/ckeditor4/ckeditor.js ] || npm ci --no-audit --no-fund -s
[ -e src/admin/ckeditor ] || ln -s ../../node_modules/ckeditor4 src/admin/ckeditor
if [ "${SKIP_BUILD:-}" != 1 ]; then
  dotnet build src/App.vbproj -nologo -v q
  [ build/sqlserver/SqlServer.dll -nt stubs/SqlServer/SqlServer.vb ] || dotnet build stubs/SqlServer -c Release -nologo -v q -o build/sqlserver
fi
trap 'kill $(jobs -p) 2>/dev/null; exit 0' INT TERM EXIT
dotnet build/sqlserver/SqlServer.dll "$SQL_PORT" "$SQL_DB" > "$RUN/sqlserver.log" 2>&1 &
for i in $(seq 100); do (echo > /dev/tcp/127.0.0.1/$SQL_PORT) 2>/dev/null && break; sleep 0.2; done
fastcgi-mono-server4 /applications=/:"$ROOT/src" /socket=tcp:127.0.0.1:$FCGI_PORT > "$RUN/fastcgi.log" 2>&1 &
cat > "$RUN/nginx.conf" <<NGINX
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
  access_log off;
  client_max_body_size 20m;
  client_body_temp_path $RUN/body; fastcgi_temp_path $RUN/fastcgi; proxy_temp_path $RUN/proxy;
  uwsgi_temp_path $RUN/uwsgi; scgi_temp_path $RUN/scgi;
  server {
    listen 127.0.0.1:$WEB_PORT;
    root $ROOT/src;
    location / {
      fastcgi_pass 127.0.0.1:$FCGI_PORT;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
    }
  }
}
NGINX
nginx -c "$RUN/nginx.conf" &
echo "Sign in at http://127.0.0.1:$WEB_PORT/admin/login.aspx (admin / admin)"
wait

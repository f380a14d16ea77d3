#!/bin/sh
# Builds the site, makes its database from src/App_Data/schema.sql when the file is missing, and serves
# it with fastcgi-mono-server4 behind nginx at http://127.0.0.1:$PORT/ (default 8080) until stopped.
set -e
cd "$(dirname "$0")"
root=$(pwd)
port=${PORT:-8080}

dotnet build src/App.vbproj
[ -f src/App_Data/reencrypt.db ] || sqlite3 src/App_Data/reencrypt.db < src/App_Data/schema.sql

run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
master_process off;
pid $run/nginx.pid;
error_log stderr;
events {}
http {
    access_log off;
    charset utf-8;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:$port;
        root $root/src;
        location ~* ^/(bin|obj|App_Data)/ {
            return 403;
        }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass unix:$run/fastcgi.socket;
        }
    }
}
CONF

PATH="$root/stubs:$PATH" fastcgi-mono-server4 /applications=/:"$root/src" /socket=unix:"$run/fastcgi.socket" &
mono=$!
nginx -c "$run/nginx.conf" &
web=$!
trap 'kill $mono $web 2>/dev/null; wait; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
echo "Serving http://127.0.0.1:$port/upgrades/reencrypt7580/Default.aspx"
wait

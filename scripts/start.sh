#!/usr/bin/env bash
# Starts the page on 127.0.0.1: PostgreSQL with the schema, fastcgi-mono-server4 serving src/ and
# nginx in front of it. PORT (default 8080) is nginx's port; fastcgi listens on PORT+1. Ctrl-C stops both.
set -e
cd "$(dirname "$0")/.."
root=$PWD/src run=$PWD/.run port=${PORT:-8080}
bash scripts/db.sh
dotnet build src/App.vbproj -nologo -v q
mkdir -p "$run"
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    access_log off;
    client_body_temp_path $run/body;
    fastcgi_temp_path $run/fastcgi;
    proxy_temp_path $run/proxy;
    uwsgi_temp_path $run/uwsgi;
    scgi_temp_path $run/scgi;
    server {
        listen 127.0.0.1:$port;
        root $root;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$((port + 1));
        }
    }
}
CONF
trap 'kill $(jobs -p) 2>/dev/null' EXIT
fastcgi-mono-server4 /applications=/:"$root" /socket=tcp:127.0.0.1:$((port + 1)) >"$run/fastcgi.log" 2>&1 &
nginx -c "$run/nginx.conf" &
echo "Serving http://127.0.0.1:$port/EMR/NursesAssessment.aspx"
wait

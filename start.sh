#!/bin/bash
# Builds the page and serves it: Mono's FastCGI server for ASP.NET behind nginx, on 127.0.0.1.
set -e
cd "$(dirname "$0")"
port=${PORT:-8080}
fastcgi_port=$((port + 1))
site=$PWD/site

packages="mono-fastcgi-server4 nginx-light binutils-mingw-w64-x86-64"
if ! dpkg -s $packages > /dev/null 2>&1; then
    apt-get update
    apt-get install -y $packages
fi
dotnet build src/App.vbproj

run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$port;
        root $site;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:$fastcgi_port;
        }
    }
}
CONF

trap 'kill $(jobs -p) 2> /dev/null; rm -rf "$run"' EXIT
fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$fastcgi_port &
nginx -p "$run" -e stderr -c "$run/nginx.conf" &
echo "Serving http://127.0.0.1:$port/Theatre/TheatreOverlappingDetails.aspx"
wait -n

#!/usr/bin/env bash
# Builds, makes the database when it is missing, and serves the site at http://127.0.0.1:8080/
# with the mail server on 127.0.0.1:2525, until stopped. Sent mail lands in mail/new/.
set -e
cd "$(dirname "$0")"
root=$(pwd)

dotnet build src/App.vbproj -nologo -v q
[ -d node_modules/jquery ] || npm install --no-audit --no-fund
cp node_modules/jquery/dist/jquery.min.js src/App_JScript/jquery-3.3.1.min.js
[ -f src/App_Data/outagenotification.db ] || sqlite3 src/App_Data/outagenotification.db < src/App_Data/schema.sql
mkdir -p mail/new mail/cur mail/tmp .run/tmp

cat > .run/nginx.conf <<CONF
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path tmp/body;
    fastcgi_temp_path tmp/fastcgi;
    proxy_temp_path tmp/proxy;
    uwsgi_temp_path tmp/uwsgi;
    scgi_temp_path tmp/scgi;
    server {
        listen 127.0.0.1:8080;
        location = /radwindow.html {
            alias $root/stubs/RadWindow/radwindow.html;
        }
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME $root/src\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass 127.0.0.1:9123;
        }
    }
}
CONF

trap 'kill $(jobs -p) 2>/dev/null' EXIT
trap exit INT TERM
/usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:2525 -c aiosmtpd.handlers.Mailbox mail &
fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9123 &
nginx -p "$root/.run" -c nginx.conf -e stderr -g 'daemon off; pid nginx.pid;' &
echo "Serving http://127.0.0.1:8080/admin/backups/outagenotification.aspx (Ctrl+C stops)"
wait

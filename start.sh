#!/usr/bin/env bash
# Builds the site and serves it at http://127.0.0.1:${PORT:-8080}/ until Ctrl-C.
set -e
root=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-8080}
dotnet build "$root/src/WebApplication1.vbproj" -nologo -v q
pg_ctlcluster 15 main status >/dev/null || pg_ctlcluster 15 main start
if [ -z "$(su postgres -c "psql -tAc \"select 1 from pg_database where datname = 'league'\"")" ]; then
    su postgres -c "psql -qc \"create role league login password 'league'\"" 2>/dev/null || true
    su postgres -c "createdb -O league league"
    PGPASSWORD=league psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U league -d league \
        -f "$root/src/schema.sql" -f "$root/src/data.sql"
fi
run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log stderr;
events {}
http {
    access_log off;
    server {
        listen 127.0.0.1:$port;
        root $root/src;
        location = / {
            return 302 /WebForm1.aspx;
        }
        location / {
            fastcgi_pass 127.0.0.1:$((port + 1000));
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
        }
    }
}
CONF
fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:$((port + 1000)) &
fastcgi=$!
nginx -c "$run/nginx.conf" &
web=$!
trap 'kill $fastcgi $web 2>/dev/null; wait; rm -rf "$run"' EXIT
trap exit INT TERM
echo "Serving http://127.0.0.1:$port/"
wait

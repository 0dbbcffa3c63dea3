#!/bin/bash
# Builds the example site in src/ and serves it at http://127.0.0.1:$PORT/ (8080 unless PORT says
# otherwise): nginx in front of fastcgi-mono-server4, which listens on the port after it.
# Ctrl-C or TERM stops both.
set -e
root=$(cd "$(dirname "$0")" && pwd)
port=${PORT:-8080}
export PATH="$root/stubs:$PATH" MONO_IOMAP=all
dotnet build "$root/src/App.vbproj" -nologo -v q
run=$(mktemp -d)
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log stderr;
events {}
http {
    access_log off;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:$port;
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_index Default.aspx;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME $root/src\$fastcgi_script_name;
            fastcgi_pass 127.0.0.1:$((port + 1));
        }
    }
}
CONF
trap 'kill $(jobs -p) 2>/dev/null; rm -rf "$run"' EXIT
trap 'exit 0' INT TERM
fastcgi-mono-server4 /applications=/:"$root/src/" /socket=tcp:127.0.0.1:$((port + 1)) &
nginx -c "$run/nginx.conf" &
echo "Serving the example at http://127.0.0.1:$port/"
wait

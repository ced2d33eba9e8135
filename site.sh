#!/usr/bin/env bash
# Serves src/ as the web site on 127.0.0.1:$PORT (8080 unless set): nginx in front of Mono's
# fastcgi-mono-server4 on the next port.
#   ./site.sh start   installs what is missing, builds, creates the database, starts the site
#   ./site.sh stop    stops it
#   ./site.sh test    starts it on a new database, runs all tests, stops it
set -euo pipefail
cd "$(dirname "$0")"
root=$PWD
run=$root/.run
port=${PORT:-8080}
fcgi=$((port + 1))
db=src/App_Data/TVDisplay.db

install() {
    local missing="" pair
    for pair in mono:mono-complete fastcgi-mono-server4:mono-fastcgi-server4 nginx:nginx-light sqlite3:sqlite3 curl:curl; do
        command -v "${pair%%:*}" > /dev/null || missing="$missing ${pair#*:}"
    done
    if [ -n "$missing" ]; then
        apt-get update -qq
        DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing > /dev/null
    fi
    [ -d node_modules/jquery-ui ] || npm ci --silent
}

build() {
    dotnet build src/App.vbproj -nologo -v:q
    dotnet build stubs/SignIn/SignIn.vbproj -nologo -v:q
    # The sign-in stand-in goes into the site beside the page.
    cp stubs/SignIn/bin/SignIn.dll stubs/SignIn/bin/SignIn.compiled src/bin/
    cp src/TV/TVDoctorRoomMapping.aspx src/SignIn.aspx
    mkdir -p src/jqueryui/js src/jqueryui/css/cupertino
    cp node_modules/jquery/dist/jquery.min.js node_modules/jquery-ui/dist/jquery-ui.min.js src/jqueryui/js/
    cp node_modules/jquery-ui/dist/themes/base/jquery-ui.min.css src/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
    cp -r node_modules/jquery-ui/dist/themes/base/images src/jqueryui/css/cupertino/
    if [ ! -f $db ]; then
        cat src/App_Data/schema.sql stubs/master-data.sql | sqlite3 $db
    fi
}

start() {
    install
    build
    mkdir -p "$run/tmp"
    cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/nginx-error.log;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $run/tmp/body;
    fastcgi_temp_path $run/tmp/fastcgi;
    proxy_temp_path $run/tmp/proxy;
    uwsgi_temp_path $run/tmp/uwsgi;
    scgi_temp_path $run/tmp/scgi;
    server {
        listen 127.0.0.1:$port;
        root $root/src;
        location ~ ^/(bin|App_Data)/ { return 404; }
        location ~ \.(aspx|axd)(/|$) {
            fastcgi_pass 127.0.0.1:$fcgi;
            include /etc/nginx/fastcgi_params;
            fastcgi_param PATH_INFO "";
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
        }
    }
}
CONF
    setsid fastcgi-mono-server4 --applications=/:"$root/src" --socket=tcp:127.0.0.1:$fcgi > "$run/fastcgi.log" 2>&1 < /dev/null &
    echo $! > "$run/fastcgi.pid"
    setsid nginx -c "$run/nginx.conf" > "$run/nginx.log" 2>&1 < /dev/null &
    for _ in $(seq 120); do
        curl -sf -o /dev/null "http://127.0.0.1:$port/SignIn.aspx" && break
        sleep 1
    done
    curl -sf -o /dev/null "http://127.0.0.1:$port/SignIn.aspx" || { echo "The site did not start: see $run/" >&2; exit 1; }
    echo "Site: http://127.0.0.1:$port/SignIn.aspx (then TV/TVDoctorRoomMapping.aspx)"
}

stop() {
    local name
    for name in nginx fastcgi; do
        [ -f "$run/$name.pid" ] && kill "$(cat "$run/$name.pid")" 2> /dev/null || true
        rm -f "$run/$name.pid"
    done
}

case "${1:-}" in
    start) start ;;
    stop) stop ;;
    test)
        stop
        rm -f $db
        start
        status=0
        SITE_PORT=$port dotnet test tests/Tests.vbproj || status=$?
        stop
        exit $status
        ;;
    *) echo "usage: $0 start|stop|test" >&2; exit 2 ;;
esac

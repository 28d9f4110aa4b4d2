#!/usr/bin/env bash
# ./run.sh       builds the site into site/ and serves it in the foreground at http://127.0.0.1:$PORT/ (8080).
# ./run.sh test  builds it, serves a copy with its own database on $TEST_PORT (8081), runs the tests
#                against it and stops what it started.
set -eu
cd "$(dirname "$0")"

build() {
    [ -d node_modules ] || npm ci --no-audit --no-fund --loglevel=error
    local js=site/jqueryui
    mkdir -p $js/FusionCharts $js/js $js/css/cupertino
    cp node_modules/fusioncharts/fusioncharts.js $js/FusionCharts/FusionCharts.js
    cp node_modules/fusioncharts/fusioncharts.charts.js $js/FusionCharts/
    cp node_modules/jquery/dist/jquery.min.js node_modules/jquery-ui-dist/jquery-ui.min.js $js/js/
    cp -r node_modules/jquery-ui-themes/themes/cupertino/images $js/css/cupertino/
    cp node_modules/jquery-ui-themes/themes/cupertino/jquery-ui.min.css $js/css/cupertino/jquery-ui-1.10.0.custom.css
    dotnet build src/App.vbproj -nologo -v quiet
}

# serve SITE PORT: Mono's FastCGI server behind nginx, until stopped.
serve() {
    local site run mono web
    site=$(realpath "$1")
    run=$(mktemp -d)
    mkdir -p "$site/App_Data"
    [ -f "$site/App_Data/crm.db" ] || sqlite3 "$site/App_Data/crm.db" < src/crm.sql
    cat > "$run/nginx.conf" <<CONF
user root;
daemon off;
pid $run/nginx.pid;
error_log stderr error;
events {}
http {
    include /etc/nginx/mime.types;
    access_log off;
    client_body_temp_path $run;
    fastcgi_temp_path $run;
    server {
        listen 127.0.0.1:$2;
        root $site;
        location /jqueryui/ {}
        location / {
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_pass unix:$run/mono.sock;
        }
    }
}
CONF
    fastcgi-mono-server4 --applications=/:"$site" --socket=unix:"$run/mono.sock" &
    mono=$!
    nginx -c "$run/nginx.conf" &
    web=$!
    trap 'kill $mono $web; wait; rm -rf "$run"; exit' INT TERM
    echo "Serving $site at http://127.0.0.1:$2/"
    wait
}

build
if [ "${1:-}" != test ]; then
    serve site "${PORT:-8080}"
    exit
fi

port=${TEST_PORT:-8081}
copy=$(mktemp -d)
cp -r site/. "$copy"
rm -rf "$copy/App_Data"
serve "$copy" "$port" &
server=$!
for _ in $(seq 60); do
    curl -s -o /dev/null "http://127.0.0.1:$port/SignIn.axd" && break
    sleep 1
done
status=0
SITE_URL="http://127.0.0.1:$port" SITE_DIR="$copy" dotnet test tests --nologo || status=$?
kill $server
wait $server || true
rm -rf "$copy"
exit $status

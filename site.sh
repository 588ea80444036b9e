#!/usr/bin/env bash
# The site's commands, run from anywhere:
#   bash site.sh install   the Debian packages it needs (as root)
#   bash site.sh start     builds it and serves src/ at http://127.0.0.1:8080/ (PORT=... for another port)
#   bash site.sh stop      stops what start started
#   bash site.sh test      builds it, serves a copy with a fresh database on port 8181, runs tests/, stops it
set -euo pipefail
top=$(cd "$(dirname "$0")" && pwd)
export MONO_IOMAP=all

build() {
  (cd "$top" && npm install --no-audit --no-fund --silent)
  local ui="$top/src/jqueryui" mods="$top/node_modules"
  mkdir -p "$ui/js" "$ui/css/cupertino" "$top/src/CSS"
  cp "$mods/jquery/jquery.min.js" "$ui/js/"
  # npm's jquery-ui.js starts with a require('jquery') line for bundlers; the page loads jQuery itself
  tail -n +2 "$mods/jquery-ui/jquery-ui.js" > "$ui/js/jquery-ui.js"
  cp "$mods/jquery-ui/themes/cupertino/jquery-ui.css" "$ui/css/cupertino/jquery-ui-1.10.0.custom.css"
  cp "$mods/jquery-ui/themes/cupertino/jquery-ui.min.css" "$ui/css/cupertino/jquery-ui-1.10.0.custom.min.css"
  cp -r "$mods/jquery-ui/themes/cupertino/images" "$ui/css/cupertino/"
  cp "$mods/jquery-datetimepicker/jquery.datetimepicker.css" "$top/src/CSS/"
  dotnet build "$top/src/App.vbproj" -nologo -v q
}

# serve ROOT PORT: Mono's FastCGI server on PORT+1 behind nginx on PORT, both on 127.0.0.1; state in /tmp/emr-site-PORT
serve() {
  local root=$1 port=$2 run=/tmp/emr-site-$2
  stop_port "$port"
  mkdir -p "$run"
  [ -f "$root/App_Data/emr.db" ] || sqlite3 "$root/App_Data/emr.db" < "$root/App_Data/schema.sql"
  PATH="$top/stubs:$PATH" setsid fastcgi-mono-server4 --applications=/:"$root" --socket=tcp:127.0.0.1:$((port + 1)) \
    --logfile="$run/mono.log" > "$run/mono.out" 2>&1 < /dev/null & echo $! > "$run/mono.pid"
  cat > "$run/nginx.conf" <<CONF
daemon on;
pid $run/nginx.pid;
error_log $run/nginx.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:$port;
    root $root;
    location = /favicon.ico { return 204; }
    location / {
      fastcgi_split_path_info ^(.+\.aspx)(/.*)\$;
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO \$fastcgi_path_info;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_read_timeout 300s;
      fastcgi_pass 127.0.0.1:$((port + 1));
    }
  }
}
CONF
  nginx -c "$run/nginx.conf" -p "$run" -e "$run/nginx.log"
  # the first request compiles the page; wait for it
  for _ in $(seq 120); do
    curl -sf -o /dev/null "http://127.0.0.1:$port/css/EMRStyle.css" && return 0
    sleep 1
  done
  echo "the site did not start; see $run" >&2
  return 1
}

stop_port() {
  local run=/tmp/emr-site-$1 f pid
  for f in "$run/nginx.pid" "$run/mono.pid"; do
    [ -f "$f" ] || continue
    pid=$(cat "$f"); rm -f "$f"
    kill "$pid" 2>/dev/null || continue
    while kill -0 "$pid" 2>/dev/null; do sleep 0.2; done
  done
}

case "${1:-}" in
  install)
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-runtime mono-fastcgi-server4 nginx-light libmono-sqlite4.0-cil \
      libmono-system-web4.0-cil libmono-system-web-extensions4.0-cil libmono-system-web-services4.0-cil libsqlite3-0 sqlite3 curl ;;
  start)
    build
    serve "$top/src" "${PORT:-8080}"
    echo "serving at http://127.0.0.1:${PORT:-8080}/EMR/ElectroNeurophysiology.aspx" ;;
  stop)
    stop_port "${PORT:-8080}" ;;
  test)
    build
    site=$(mktemp -d)
    cp -r "$top/src/." "$site/"
    rm -f "$site"/App_Data/*.db "$site"/App_Data/*.txt
    sqlite3 "$site/App_Data/emr.db" < "$site/App_Data/schema.sql"
    sqlite3 "$site/App_Data/emr.db" < "$top/example.sql"
    trap 'stop_port 8181; rm -rf "$site"' EXIT
    serve "$site" 8181
    SITE_URL=http://127.0.0.1:8181/ dotnet test "$top/tests/Tests.vbproj" -nologo ;;
  *)
    sed -n '2,6p' "$0"; exit 2 ;;
esac

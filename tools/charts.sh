#!/bin/bash
# Serves the chart pages (src/WebComponent/Graph/*.aspx with the assembly that the build puts in
# src/bin/) through fastcgi-mono-server4 on 127.0.0.1:9316 behind nginx on
# http://127.0.0.1:8316/, until stopped. An argument serves that folder instead of src/.
set -e
ROOT="$(cd "$(dirname "$0")/.." && pwd)"
SITE="$(cd "${1:-$ROOT/src}" && pwd)"
RUN="${GALNEVEX_CHARTS_DIR:-/tmp/galnevex-charts}"
mkdir -p "$RUN"
cat >"$RUN/nginx.conf" <<CONF
pid $RUN/nginx.pid;
error_log $RUN/nginx.log;
events {}
http {
  access_log off;
  client_body_temp_path $RUN/body;
  server {
    listen 127.0.0.1:8316;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME $SITE\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:9316;
    }
  }
}
CONF
trap 'kill $FCGI $NGINX 2>/dev/null' EXIT
trap 'exit' INT TERM
fastcgi-mono-server4 --applications=/:"$SITE" --socket=tcp:127.0.0.1:9316 >"$RUN/fastcgi.log" 2>&1 &
FCGI=$!
nginx -e "$RUN/nginx.log" -c "$RUN/nginx.conf" -g 'daemon off;' &
NGINX=$!
echo "Chart pages on http://127.0.0.1:8316/WebComponent/Graph/ (Ctrl-C stops)"
wait -n

#!/usr/bin/env bash
# Builds and serves every site of parts 001-004 on 127.0.0.1 under Mono: Debian's
# fastcgi-mono-server4 behind nginx, each site at /NNN/. Stops them all on Ctrl-C.
# ./start.sh             serves until Ctrl-C
# ./start.sh test        serves, runs every test, stops, and exits with the tests' status
# PORT (default 8080) is nginx's port; FASTCGI_PORT (default PORT+1) the Mono server's.
set -eu
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FASTCGI_PORT=${FASTCGI_PORT:-$((PORT + 1))}
export MONO_IOMAP=all
dotnet build MidaDex.slnx

run=$(mktemp -d)
apps=
for site in 00[1-4]_*/src; do
  apps="$apps${apps:+,}/${site%%_*}:$PWD/$site"
done
cat > "$run/nginx.conf" <<CONF
daemon off;
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
  access_log off;
  client_body_temp_path $run;
  server {
    listen 127.0.0.1:$PORT;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$FASTCGI_PORT;
    }
  }
}
CONF

fastcgi-mono-server4 --applications="$apps" --socket=tcp:127.0.0.1:$FASTCGI_PORT --printlog --loglevels=Error &
mono_pid=$!
nginx -c "$run/nginx.conf" &
nginx_pid=$!
stop() { kill $mono_pid $nginx_pid 2>/dev/null; wait 2>/dev/null; rm -rf "$run"; }
trap stop EXIT
trap 'exit 130' INT TERM

for site in ${apps//,/ }; do
  url="http://127.0.0.1:$PORT${site%%:*}/GenerateImage.aspx"
  # The first request compiles the site, so wait until it answers.
  for try in $(seq 120); do curl -sf -o /dev/null "$url" && break; sleep 1; done
  echo "$url"
done

if [ "${1:-}" = test ]; then
  MIDADEX_URL="http://127.0.0.1:$PORT" dotnet test MidaDex.slnx --no-build
else
  wait $mono_pid
fi

#!/usr/bin/env bash
# Serves PelvoTra (004) at http://localhost/PelvoTra/Service1.asmx, and the stubs of stubs/ at
# http://localhost/TALRONORWebServiceBasic/Service1.asmx and
# http://localhost:81/PelvoTra/Service1.asmx, through Debian's fastcgi-mono-server4 behind nginx,
# in the background; `bash serve.sh stop` ends both.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
run=$here/obj/serve
if [ "${1:-}" = stop ]; then
  for pid in $(cat "$run"/*.pid 2>/dev/null); do
    kill "$pid" 2>/dev/null || continue
    # Wait until its ports are free for the next start.
    for _ in $(seq 50); do kill -0 "$pid" 2>/dev/null && sleep 0.2; done
  done
  rm -f "$run"/*.pid
  exit 0
fi
bash "$0" stop
mkdir -p "$run"
cat > "$run/nginx.conf" <<CONF
pid $run/nginx.pid;
error_log $run/nginx.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:80;
    listen 127.0.0.1:81;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:9010;
    }
  }
}
CONF
apps="*:80:/PelvoTra:$here/004_PelvoTra/src"
apps+=",*:80:/TALRONORWebServiceBasic:$here/stubs/TALRONORWebServiceBasic"
apps+=",*:81:/PelvoTra:$here/stubs/PelvoTraPublicKey"
fastcgi-mono-server4 --socket=tcp:127.0.0.1:9010 --applications="$apps" >"$run/fastcgi.log" 2>&1 &
echo $! > "$run/fastcgi.pid"
nginx -c "$run/nginx.conf"
# The host answers once Mono has started and compiled the service.
for _ in $(seq 60); do
  curl -sf -o /dev/null "http://localhost/PelvoTra/Service1.asmx?wsdl" && exit 0
  sleep 1
done
echo "serve.sh: the web host did not answer" >&2
exit 1

#!/bin/sh
# The web shop under Mono: fastcgi-mono-server4 (127.0.0.1:9000) behind nginx (127.0.0.1:8080).
# xsp4 cannot start on Debian 12 / Mono 6.8, so this pair stands in for it.
#   usage: scripts/web.sh start|stop|status
# Site root: 003_ChristmasOrders/src (Web.config, bin/ from `dotnet build`).
# State (nginx.conf, pids, Mono's temp folder) goes to .state/web, logs to .state/logs.
ROOT=$(cd "$(dirname "$0")/.." && pwd)
SITE="$ROOT/003_ChristmasOrders/src"
STATE="$ROOT/.state/web"
LOGS="$ROOT/.state/logs"
PORT=${WEB_PORT:-8080}
FCGI_PORT=${FCGI_PORT:-9000}

alive() { [ -f "$1" ] && kill -0 "$(cat "$1")" 2>/dev/null; }

start() {
  mkdir -p "$STATE/tmp" "$STATE/nginx" "$LOGS"
  if ! command -v fastcgi-mono-server4 >/dev/null || ! command -v nginx >/dev/null; then
    echo "web: needs fastcgi-mono-server4 and nginx (apt-get install -y mono-fastcgi-server4 nginx)" >&2
    return 1
  fi
  if [ ! -f "$SITE/bin/ChristmasOrders.dll" ]; then
    echo "web: $SITE/bin/ChristmasOrders.dll is missing; build first (dotnet build Backend.slnx)" >&2
    return 1
  fi

  if alive "$STATE/fastcgi.pid"; then
    echo "web: fastcgi-mono-server4 already running (pid $(cat "$STATE/fastcgi.pid"))"
  else
    # vbnc shim first on PATH: Mono compiles the VB markup at run time. The working folder is
    # the repository root, so a relative LogLocalPath (Web.config: .state/logs) lands there.
    # MONO_ASPNET_INHIBIT_SETTINGSMAP: Mono's settings.map mapper hashes every section it hands
    # out, and hashing applicationSettings throws NotImplementedException (SettingValueElement).
    cd "$ROOT"
    PATH="$ROOT/tools:$PATH" TMPDIR="$STATE/tmp" MONO_IOMAP=all MONO_ASPNET_INHIBIT_SETTINGSMAP=1 \
      nohup fastcgi-mono-server4 --applications="/:$SITE" --socket="tcp:127.0.0.1:$FCGI_PORT" \
            --printlog --loglevels=Standard >> "$LOGS/fastcgi.log" 2>&1 &
    echo $! > "$STATE/fastcgi.pid"
  fi

  if alive "$STATE/nginx.pid"; then
    echo "web: nginx already running (pid $(cat "$STATE/nginx.pid"))"
  else
    cat > "$STATE/nginx.conf" <<CONF
daemon off;
worker_processes 1;
pid $STATE/nginx.master.pid;
error_log $LOGS/nginx-error.log;
events { worker_connections 64; }
http {
    access_log $LOGS/nginx-access.log;
    client_max_body_size 10m;
    client_body_buffer_size 1m;
    client_body_temp_path $STATE/nginx/body;
    fastcgi_temp_path $STATE/nginx/fastcgi;
    proxy_temp_path $STATE/nginx/proxy;
    uwsgi_temp_path $STATE/nginx/uwsgi;
    scgi_temp_path $STATE/nginx/scgi;
    server {
        listen 127.0.0.1:$PORT;
        location / {
            root $SITE;
            fastcgi_pass 127.0.0.1:$FCGI_PORT;
            fastcgi_read_timeout 300s;
            include /etc/nginx/fastcgi_params;
            fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
            fastcgi_param PATH_INFO "";
            fastcgi_index Default.aspx;
        }
    }
}
CONF
    nohup nginx -e "$LOGS/nginx-error.log" -c "$STATE/nginx.conf" -p "$STATE/" >> "$LOGS/nginx.out" 2>&1 &
    echo $! > "$STATE/nginx.pid"
  fi

  # The first request runs Application_Start (schema, Config) and compiles the markup.
  i=0
  while [ $i -lt ${WEB_WAIT:-180} ]; do
    code=$(curl -s -m 120 -o "$STATE/first.html" -w '%{http_code}' "http://127.0.0.1:$PORT/" || true)
    case "$code" in
      2*|3*) echo "web: serving $SITE on http://127.0.0.1:$PORT/"; return 0 ;;
      4*|5*) [ "$code" != 502 ] && [ "$code" != 504 ] && break ;;
    esac
    if ! alive "$STATE/fastcgi.pid" || ! alive "$STATE/nginx.pid"; then
      echo "web: a server process stopped; see $LOGS/fastcgi.log and $LOGS/nginx-error.log" >&2
      return 1
    fi
    i=$((i + 1))
    sleep 1
  done
  echo "web: / answered HTTP ${code:-none}; page saved in $STATE/first.html, log in $LOGS/fastcgi.log" >&2
  return 1
}

stop() {
  for f in nginx.pid fastcgi.pid; do
    if alive "$STATE/$f"; then
      pid=$(cat "$STATE/$f")
      kill "$pid" 2>/dev/null
      n=0
      while kill -0 "$pid" 2>/dev/null && [ $n -lt 50 ]; do sleep 0.2; n=$((n + 1)); done
      kill -0 "$pid" 2>/dev/null && kill -9 "$pid" 2>/dev/null
    fi
    rm -f "$STATE/$f"
  done
  echo "web: stopped"
}

case "$1" in
  start) start ;;
  stop) stop ;;
  status) if alive "$STATE/fastcgi.pid" && alive "$STATE/nginx.pid"; then echo "web: running"; else echo "web: stopped"; exit 1; fi ;;
  *) echo "usage: $0 start|stop|status" >&2; exit 2 ;;
esac

#!/bin/sh
# Stand-in service control for the web-log receiver stand-in (stubs/WebLog, a small VB server).
#   stubs/WebLog/service.sh start | stop
# It listens on 127.0.0.1:80 (or $WEBLOG_STUB_PORT) for http://weblog.example/Log.ashx once
# weblog.example maps to 127.0.0.1 in /etc/hosts; entries go to .state/logs/weblog.txt.
# It must be built first (dotnet build Backend.slnx).
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
PORT=${WEBLOG_STUB_PORT:-80}
PIDFILE="$ROOT/.state/weblog.pid"
LOG="$ROOT/.state/logs/weblog-stub.log"
DLL="$ROOT/stubs/WebLog/bin/WebLog.dll"

port_open() { bash -c "exec 3<>/dev/tcp/127.0.0.1/$PORT" 2>/dev/null; }

alive() { [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; }

case "$1" in
  start)
    mkdir -p "$ROOT/.state/logs"
    if alive; then echo "web-log receiver already running (pid $(cat "$PIDFILE"))"; exit 0; fi
    if [ ! -f "$DLL" ]; then echo "web-log receiver: $DLL is missing; build first (dotnet build Backend.slnx)" >&2; exit 1; fi
    nohup dotnet "$DLL" --port "$PORT" --file "$ROOT/.state/logs/weblog.txt" >>"$LOG" 2>&1 &
    echo $! >"$PIDFILE"
    i=0
    until port_open; do
      i=$((i + 1))
      if [ $i -gt 50 ] || ! alive; then echo "web-log receiver did not start, see $LOG" >&2; rm -f "$PIDFILE"; exit 1; fi
      sleep 0.2
    done
    echo "web-log receiver on 127.0.0.1:$PORT (pid $(cat "$PIDFILE")), entries in .state/logs/weblog.txt"
    ;;
  stop)
    if alive; then kill "$(cat "$PIDFILE")"; echo "web-log receiver stopped"; fi
    rm -f "$PIDFILE"
    ;;
  *)
    echo "usage: $0 start | stop" >&2; exit 2 ;;
esac

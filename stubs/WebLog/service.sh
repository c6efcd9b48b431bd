#!/bin/sh
# Stand-in service control for the web-log receiver stand-in (stubs/WebLog, a small VB server).
#   stubs/WebLog/service.sh start [--port N] | stop [--port N] | status
# Default port 8095 (or $WEBLOG_STUB_PORT) on 127.0.0.1; entries go to .state/logs/weblog.txt.
# "start --port 80" runs a second receiver on port 80 for http://weblog.example/Log.ashx once
# weblog.example maps to 127.0.0.1 in /etc/hosts. Pids: .state/weblog-<port>.pid.
# It must be built first (dotnet build Backend.slnx).
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
CMD=$1
PORT=${WEBLOG_STUB_PORT:-8095}
ALL=1
if [ "$2" = "--port" ] && [ -n "$3" ]; then PORT=$3; ALL=0; fi
PIDFILE="$ROOT/.state/weblog-$PORT.pid"
LOG="$ROOT/.state/logs/weblog-stub.log"
DLL="$ROOT/stubs/WebLog/bin/WebLog.dll"

port_open() { bash -c "exec 3<>/dev/tcp/127.0.0.1/$PORT" 2>/dev/null; }

alive() {  # pidfile
  [ -f "$1" ] && kill -0 "$(cat "$1")" 2>/dev/null
}

stop_one() {  # pidfile
  if alive "$1"; then
    PID=$(cat "$1")
    kill "$PID"
    i=0
    while kill -0 "$PID" 2>/dev/null && [ $i -lt 50 ]; do i=$((i + 1)); sleep 0.1; done
    echo "web-log receiver stopped ($(basename "$1" .pid))"
  fi
  rm -f "$1"
}

case "$CMD" in
  start)
    mkdir -p "$ROOT/.state/logs"
    if alive "$PIDFILE"; then echo "web-log receiver already running on $PORT (pid $(cat "$PIDFILE"))"; exit 0; fi
    if [ ! -f "$DLL" ]; then echo "web-log receiver: $DLL is missing; build first (dotnet build Backend.slnx)" >&2; exit 1; fi
    nohup dotnet "$DLL" --port "$PORT" --file "$ROOT/.state/logs/weblog.txt" >>"$LOG" 2>&1 &
    echo $! >"$PIDFILE"
    i=0
    until port_open; do
      i=$((i + 1))
      if [ $i -gt 50 ] || ! alive "$PIDFILE"; then echo "web-log receiver did not start, see $LOG" >&2; rm -f "$PIDFILE"; exit 1; fi
      sleep 0.2
    done
    echo "web-log receiver on 127.0.0.1:$PORT (pid $(cat "$PIDFILE")), entries in .state/logs/weblog.txt"
    ;;
  stop)
    if [ $ALL = 1 ]; then
      for f in "$ROOT"/.state/weblog-*.pid; do [ -f "$f" ] && stop_one "$f"; done
    else
      stop_one "$PIDFILE"
    fi
    ;;
  status)
    found=1
    for f in "$ROOT"/.state/weblog-*.pid; do
      if alive "$f"; then echo "web-log receiver running ($(basename "$f" .pid), pid $(cat "$f"))"; found=0; fi
    done
    exit $found
    ;;
  *)
    echo "usage: $0 start [--port N] | stop [--port N] | status" >&2; exit 2 ;;
esac

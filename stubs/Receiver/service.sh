#!/bin/sh
# Stand-in service control for the receiving-service stand-in (Receiver.exe, run with mono):
# the remote SOAP services that TorreRen's ImportRemote and ImportSpotlessRemote post to.
#   stubs/Receiver/service.sh start|stop|status
# Listens on 127.0.0.1:<Port from bin/Receiver.exe.config, 8090>, paths /General and /Spotless;
# log .state/logs/receiver.log, pid .state/receiver.pid (under the repository root).
# Needs the solution built (dotnet build Backend.slnx) and, for imports, the SQL stand-in.
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
EXE="$ROOT/stubs/Receiver/bin/Receiver.exe"
PORT=$(sed -n 's/.*key="Port" *value="\([0-9]*\)".*/\1/p' "$EXE.config" 2>/dev/null)
PORT=${PORT:-8090}
PIDFILE="$ROOT/.state/receiver.pid"
LOG="$ROOT/.state/logs/receiver.log"

port_open() {
  python3 -c "import socket,sys; s=socket.socket(); s.settimeout(1); sys.exit(s.connect_ex(('127.0.0.1', $PORT)))"
}

running() {
  [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null
}

case "$1" in
  start)
    mkdir -p "$ROOT/.state/logs"
    if running; then echo "receiver stand-in already running (pid $(cat "$PIDFILE"))"; exit 0; fi
    if [ ! -f "$EXE" ]; then echo "receiver stand-in not built: $EXE missing (dotnet build Backend.slnx)" >&2; exit 1; fi
    nohup mono "$EXE" >>"$LOG" 2>&1 &
    echo $! >"$PIDFILE"
    i=0
    until port_open; do
      i=$((i + 1))
      if [ $i -gt 100 ] || ! running; then echo "receiver stand-in did not start, see $LOG" >&2; exit 1; fi
      sleep 0.2
    done
    echo "receiver stand-in on http://127.0.0.1:$PORT/General and /Spotless (pid $(cat "$PIDFILE"))"
    ;;
  stop)
    if running; then
      PID=$(cat "$PIDFILE")
      kill "$PID"
      i=0
      while kill -0 "$PID" 2>/dev/null && [ $i -lt 50 ]; do i=$((i + 1)); sleep 0.1; done
      echo "receiver stand-in stopped"
    fi
    rm -f "$PIDFILE"
    ;;
  status)
    if running; then echo "receiver stand-in running (pid $(cat "$PIDFILE"))"; else echo "receiver stand-in not running"; exit 1; fi
    ;;
  *)
    echo "usage: $0 start|stop|status" >&2; exit 2 ;;
esac

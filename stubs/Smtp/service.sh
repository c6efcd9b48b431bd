#!/bin/sh
# Stand-in service control for the SMTP stand-in (smtp_stub.py, Debian python3-aiosmtpd).
#   stubs/Smtp/service.sh start|stop|status
# Listens on 127.0.0.1:${SMTP_STUB_PORT:-2525}; mail goes to .state/mail/*.eml, its log to
# .state/logs/smtp.log, its pid to .state/smtp.pid (all under the repository root).
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
PORT=${SMTP_STUB_PORT:-2525}
PIDFILE="$ROOT/.state/smtp.pid"
LOG="$ROOT/.state/logs/smtp.log"
PY=/usr/bin/python3

port_open() {
  "$PY" -c "import socket,sys; s=socket.socket(); s.settimeout(1); sys.exit(s.connect_ex(('127.0.0.1', $PORT)))"
}

running() {
  [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null
}

case "$1" in
  start)
    mkdir -p "$ROOT/.state/mail" "$ROOT/.state/logs"
    if running; then echo "smtp stand-in already running (pid $(cat "$PIDFILE"))"; exit 0; fi
    nohup "$PY" "$ROOT/stubs/Smtp/smtp_stub.py" --port "$PORT" --mail-dir "$ROOT/.state/mail" >>"$LOG" 2>&1 &
    echo $! >"$PIDFILE"
    i=0
    until port_open; do
      i=$((i + 1))
      if [ $i -gt 50 ] || ! running; then echo "smtp stand-in did not start, see $LOG" >&2; exit 1; fi
      sleep 0.2
    done
    echo "smtp stand-in on 127.0.0.1:$PORT (pid $(cat "$PIDFILE")), mail in .state/mail"
    ;;
  stop)
    if running; then
      PID=$(cat "$PIDFILE")
      kill "$PID"
      i=0
      while kill -0 "$PID" 2>/dev/null && [ $i -lt 50 ]; do i=$((i + 1)); sleep 0.1; done
      echo "smtp stand-in stopped"
    fi
    rm -f "$PIDFILE"
    ;;
  status)
    if running; then echo "smtp stand-in running (pid $(cat "$PIDFILE"))"; else echo "smtp stand-in not running"; exit 1; fi
    ;;
  *)
    echo "usage: $0 start|stop|status" >&2; exit 2 ;;
esac

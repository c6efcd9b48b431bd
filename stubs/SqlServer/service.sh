#!/bin/sh
# Stand-in for Microsoft SQL Server (stubs/SqlServer, a TDS server over SQLite): start or stop it.
#   stubs/SqlServer/service.sh start|stop|status
# Listens on 127.0.0.1:${SQL_STUB_PORT:-14330}; one SQLite file per database in .state/sql, its log
# in .state/logs/sql.log, its pid in .state/sql.pid (all under the repository root). It must be
# built first (dotnet build Backend.slnx). SQLSTUB_TRACE=1 logs every statement.
ROOT=$(cd "$(dirname "$0")/../.." && pwd)
PORT=${SQL_STUB_PORT:-14330}
DLL="$ROOT/stubs/SqlServer/bin/SqlServer.dll"
PIDFILE="$ROOT/.state/sql.pid"
LOG="$ROOT/.state/logs/sql.log"

port_open() { bash -c "exec 3<>/dev/tcp/127.0.0.1/$PORT" 2>/dev/null; }
running() { [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null; }

case "$1" in
  start)
    mkdir -p "$ROOT/.state/sql" "$ROOT/.state/logs"
    if running; then echo "sql stand-in already running (pid $(cat "$PIDFILE"))"; exit 0; fi
    if [ ! -f "$DLL" ]; then echo "sql stand-in: $DLL is missing; build first (dotnet build Backend.slnx)" >&2; exit 1; fi
    nohup dotnet "$DLL" serve --port "$PORT" --data "$ROOT/.state/sql" >>"$LOG" 2>&1 &
    echo $! >"$PIDFILE"
    i=0
    until port_open; do
      i=$((i + 1))
      if [ $i -gt 100 ] || ! running; then echo "sql stand-in did not start, see $LOG" >&2; exit 1; fi
      sleep 0.2
    done
    echo "sql stand-in on 127.0.0.1:$PORT (pid $(cat "$PIDFILE")), data in .state/sql"
    ;;
  stop)
    if running; then
      PID=$(cat "$PIDFILE")
      kill "$PID"
      i=0
      while kill -0 "$PID" 2>/dev/null && [ $i -lt 50 ]; do i=$((i + 1)); sleep 0.1; done
      echo "sql stand-in stopped"
    fi
    rm -f "$PIDFILE"
    ;;
  status)
    if running; then echo "sql stand-in running (pid $(cat "$PIDFILE"))"; else echo "sql stand-in not running"; exit 1; fi
    ;;
  *)
    echo "usage: $0 start|stop|status" >&2; exit 2 ;;
esac

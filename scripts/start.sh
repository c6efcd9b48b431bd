#!/bin/sh
# Start everything the web shop needs on this machine and serve it at http://127.0.0.1:8080/
#   scripts/start.sh [--fresh] [--build]
#     --fresh  wipe the SQL stand-in's data folder (.state/sql) first
#     --build  run `dotnet build Backend.slnx` first (otherwise the solution must be built)
# Order: SQL Server stand-in (14330; on a new data folder the RALBETO/IXRORIO schemas and
# samples are loaded) -> the other stand-ins under stubs/ (Smtp 2525,
# Receiver 8090) -> the site (nginx 8080 -> fastcgi-mono-server4 9000) -> seed data.
# Stop with scripts/stop.sh. Running it again while things run is harmless.
set -e
ROOT=$(cd "$(dirname "$0")/.." && pwd)
cd "$ROOT"
FRESH=0
BUILD=0
for a in "$@"; do
  case "$a" in
    --fresh) FRESH=1 ;;
    --build) BUILD=1 ;;
    *) echo "usage: $0 [--fresh] [--build]" >&2; exit 2 ;;
  esac
done
SQLDLL="$ROOT/stubs/SqlServer/bin/SqlServer.dll"
DATA="$ROOT/.state/sql"
mkdir -p "$ROOT/.state/logs"

if [ $BUILD = 1 ]; then
  dotnet build Backend.slnx -nologo -v:q
fi

if [ $FRESH = 1 ]; then
  # The site and the SQL stand-in hold the old database open: stop them before wiping it.
  "$ROOT/scripts/stop.sh"
  rm -rf "$DATA"
fi

NEWDATA=0
if [ ! -d "$DATA" ] || [ -z "$(ls -A "$DATA" 2>/dev/null)" ]; then NEWDATA=1; fi
mkdir -p "$DATA"

run_script() {  # database file
  echo "sql: $1 <- $2"
  dotnet "$SQLDLL" script --data "$DATA" --database "$1" --file "$2"
}

sh "$ROOT/stubs/SqlServer/service.sh" start

if [ $NEWDATA = 1 ]; then
  for f in RALBETO IXRORIO RALBETO-sample IXRORIO-sample; do
    run_script "${f%-sample}" "$ROOT/001_TorreRen/sql/$f.sql"
  done
fi

for s in Smtp Receiver; do
  sh "$ROOT/stubs/$s/service.sh" start
done

"$ROOT/scripts/web.sh" start

# The site created the ChristmasOrders schema on its first request; now add the seed rows.
run_script ChristmasOrders "$ROOT/003_ChristmasOrders/sql/seed.sql"

echo "web shop: http://127.0.0.1:8080/   (admin: http://127.0.0.1:8080/admin/)   stop: scripts/stop.sh"

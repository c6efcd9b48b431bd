#!/bin/sh
# Stop what scripts/start.sh started: the site (nginx, fastcgi-mono-server4), the stand-ins
# under stubs/ and the SQL Server stand-in. Running it when nothing runs is harmless.
ROOT=$(cd "$(dirname "$0")/.." && pwd)
"$ROOT/scripts/web.sh" stop
for s in Receiver WebLog Smtp SqlServer; do
  sh "$ROOT/stubs/$s/service.sh" stop || true
done

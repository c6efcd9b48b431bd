#!/usr/bin/env bash
# Builds the solution, starts every stand-in and the web shop on a fresh data folder,
# runs all test projects, stops everything again and prints "N passed, N failed".
set -u
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
export MONO_IOMAP=all
mkdir -p .state/logs
dotnet build Backend.slnx -nologo -v q -clp:ErrorsOnly || exit 1
if ! bash scripts/start.sh --fresh; then bash scripts/stop.sh; exit 1; fi
dotnet test Backend.slnx --no-build -nologo -m:1 2>&1 | tee .state/logs/test.log
rc=${PIPESTATUS[0]}
bash scripts/stop.sh
passed=0; failed=0
while read -r f p; do failed=$((failed+f)); passed=$((passed+p)); done < <(
  sed -n 's/.*Failed: *\([0-9]*\), *Passed: *\([0-9]*\),.*/\1 \2/p' .state/logs/test.log)
[ "$passed" -gt 0 ] || rc=1
echo "$passed passed, $failed failed"
exit $rc

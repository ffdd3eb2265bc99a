#!/usr/bin/env bash
# Builds the solution and runs every test under Mono; the last line is "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
dotnet build All.sln -v q -nologo || { echo "0 passed, 1 failed"; exit 1; }
bash 001_CaltaVik/client/setup.sh
export MONO_REGISTRY_PATH=$PWD/bin/Client/registry
work=$(mktemp -d)
export TEST_WS_OUT=$work/ws-out TEST_MAIL_DIR=$work/mail TEST_WORK=$work MONO_EVENTLOG_TYPE=local:$work/eventlog
export TEST_WS_DATA=${TEST_WS_DATA:-$work/ws-data}
mkdir -p "$TEST_WS_OUT" "$TEST_MAIL_DIR" "$TEST_WS_DATA" "$work/sql"
pids=()
start() { ( exec "$@" >>"$work/standins.log" 2>&1 ) & pids+=($!); }
[ -f bin/SqlServer/SqlServer.exe ] && start mono bin/SqlServer/SqlServer.exe --port 14330 --data "$work/sql" --db db
start mono bin/WebServices/WebServices.exe --port 18080 --control-port 18081 --data "$TEST_WS_DATA" --out "$TEST_WS_OUT"
start mono bin/Smtp/Smtp.exe --port 25 --dir "$TEST_MAIL_DIR"
trap 'kill ${pids[@]} 2>/dev/null' EXIT
sleep 3
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
out=$(mktemp)
status=0
for dll in bin/Tests/Tests.dll bin/ReservationInterface.Tests/ReservationInterface.Tests.dll; do
  [ -f "$dll" ] || continue
  xvfb-run -a mono "$runner" "$dll" -noappdomain -parallel none ${TEST_FILTER:-} 2>&1 | tee -a "$out" || status=1
done
total=$(grep -oE 'Total: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
errors=$(grep -oE 'Errors: [0-9]+' "$out" | awk '{s+=$2} END {print s+0}')
echo "$((total - failed)) passed, $((failed + errors)) failed"
[ "$failed" = 0 ] && [ "$errors" = 0 ] && [ "$total" -gt 0 ] || status=1
exit $status

#!/usr/bin/env bash
# Builds every project of All.slnx and runs all tests under Mono; ends with 'N passed, N failed'.
# The test projects run one after another, each on a freshly started web system (stand-ins and sites, ./start.sh),
# since several of them change the one store of the application-server stand-in.
set -uo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1
dotnet build All.slnx -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
log=$(mktemp)
rc=0
for project in $(dotnet sln All.slnx list | grep '^tests/'); do
  if [ -x ./start.sh ]; then ./start.sh --no-build >/dev/null || { echo "start.sh failed before $project" | tee -a "$log"; rc=1; continue; }; fi
  dotnet test "$project" --no-build -nologo 2>&1 | tee -a "$log"
  [ "${PIPESTATUS[0]}" -eq 0 ] || rc=1
done
passed=$(grep -oE 'Passed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
[ "$rc" -eq 0 ] || [ "$failed" -gt 0 ] || failed=1
echo "$passed passed, $failed failed"
[ "$rc" -eq 0 ] && [ "$failed" -eq 0 ]

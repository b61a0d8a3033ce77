#!/bin/bash
# Builds every project of Suite.sln and runs every test under Mono, one test project at a time.
set -eo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all LANG=ja_JP.UTF-8 DOTNET_CLI_UI_LANGUAGE=en DOTNET_NOLOGO=1
dotnet build Suite.sln -nologo -clp:ErrorsOnly
log=$(mktemp)
status=0
xvfb-run -a dotnet test Suite.sln --no-build -m:1 2>&1 | tee "$log" || status=$?
passed=$(grep -oE 'Passed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
failed=$(grep -oE 'Failed: +[0-9]+' "$log" | awk '{s+=$2} END {print s+0}')
rm -f "$log"
echo "$passed passed, $failed failed"
exit $status

#!/usr/bin/env bash
# Builds everything and runs all tests. Starts the SQL Server stand-in (stubs/SqlServer) on loopback
# with a fresh data folder and a private Mono registry (HOME) that points the programs at it.
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all FONTCONFIG_FILE=$PWD/fonts.conf
dotnet build FastFinder.sln -nologo -v q -clp:ErrorsOnly
port=${FF_SQL_PORT:-14330}
work=$(mktemp -d)
dotnet stubs/SqlServer/bin/Debug/SqlServer.dll --listen 127.0.0.1 --port "$port" --data "$work/data" \
  --init FastFinderCommons/Schema.sql > "$work/server.log" 2>&1 &
server=$!
trap 'kill $server 2>/dev/null || true' EXIT
for _ in $(seq 100); do grep -q listening "$work/server.log" && break; sleep 0.2; done
mkdir -p "$work/home/.mono/registry/CurrentUser/software/fastfinder"
printf '<values>\n<value name="SQLServer"\ntype="string">127.0.0.1,%s</value>\n</values>\n' "$port" \
  > "$work/home/.mono/registry/CurrentUser/software/fastfinder/values.xml"
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
status=0
HOME="$work/home" xvfb-run -a mono "$runner" tests/*/bin/Debug/*.Tests.dll -parallel none -noshadow \
  | tee "$work/tests.log" || status=$?
awk '/Total:/ { gsub(",", ""); t += $3; e += $5; f += $7; s += $9 } END { printf "%d passed, %d failed, %d skipped\n", t - e - f - s, e + f, s }' "$work/tests.log"
exit $status

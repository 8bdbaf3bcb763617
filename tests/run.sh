#!/usr/bin/env bash
# Installs what is missing (Debian's mono-complete), builds the tests and runs them under Mono.
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v mkbundle >/dev/null; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete >/dev/null
fi
dotnet build tests -nologo -v q
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
out=$(mktemp)
status=0
MONO_IOMAP=all mono "$runner" tests/bin/Debug/net48/FuelReloaded3.Tests.dll -noshadow | tee "$out" || status=$?
# xunit's summary as the plain closing line: N passed, N failed.
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' "$out" | tail -1 |
  awk -F'[:,] *' '{ print ($2 - $4 - $6) " passed, " ($4 + $6) " failed" }'
rm -f "$out"
exit $status

#!/usr/bin/env bash
# Runs the tests (under Xvfb, since they create controls) and prints "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
rm -rf tests/TestResults
bash stubs/Host/db.sh --novo >/dev/null
timeout 1800 xvfb-run -a dotnet test tests/Faturacao.Tests.vbproj --no-build -nologo --logger "trx;LogFileName=r.trx" --results-directory tests/TestResults
rc=$?
trx=$(ls tests/TestResults/*.trx 2>/dev/null | head -1)
if [ -n "$trx" ]; then
  p=$(grep -o 'passed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
  f=$(grep -o 'failed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
  echo "${p:-0} passed, ${f:-0} failed"
fi
exit $rc

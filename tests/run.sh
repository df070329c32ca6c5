#!/usr/bin/env bash
# Runs the tests (under Xvfb, since they create controls) and prints "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all
rm -rf tests/TestResults
mkdir -p tests/TestResults
bash stubs/Host/db.sh --novo >/dev/null
saida=tests/TestResults/saida.txt
total=$(cat tests/*.vb | grep -c "<Fact")
timeout 1800 xvfb-run -a dotnet test tests/Faturacao.Tests.vbproj --no-build -nologo --logger "trx;LogFileName=r.trx" --logger "console;verbosity=normal" \
  --results-directory tests/TestResults > "$saida" 2>&1 &
pid=$!
# Mono now and then hangs unloading the tests' AppDomain after the last test: once every test has its result, stop waiting.
parado=""
while kill -0 $pid 2>/dev/null; do
  sleep 5
  if [ "$(grep -cE '^ +(Passed|Failed|Skipped) Faturacao\.Tests\.' "$saida")" -ge "$total" ]; then
    sleep 60
    kill -0 $pid 2>/dev/null && parado=1 && pkill -9 -f "testhost.net48.exe.*--parentprocessid $(pgrep -f "vstest.console.dll.*$PWD/tests/" | head -1)( |$)"
    break
  fi
done
wait $pid
rc=$?
cat "$saida"
trx=$(ls tests/TestResults/*.trx 2>/dev/null | head -1)
if [ -z "$parado" ] && [ -n "$trx" ]; then
  p=$(grep -o 'passed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
  f=$(grep -o 'failed="[0-9]*"' "$trx" | head -1 | tr -dc 0-9)
else
  p=$(grep -cE '^ +Passed Faturacao\.Tests\.' "$saida")
  f=$(grep -cE '^ +Failed Faturacao\.Tests\.' "$saida")
  [ "$f" -eq 0 ] && [ "$p" -eq "$total" ] && rc=0
fi
echo "${p:-0} passed, ${f:-0} failed"
exit $rc

#!/usr/bin/env bash
# Builds everything and runs the tests against the stand-ins (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/ProfilowanieGrid.Testy.vbproj -v q -nologo
bash stubs/uslugi.sh --nowa-baza
runuser -u postgres -- psql -q -c "DROP DATABASE IF EXISTS gtfirma_wzor" -c "CREATE DATABASE gtfirma_wzor TEMPLATE gtfirma OWNER gtadmin"
cp -r "$HOME/.nuget/packages/nunit.consolerunner/3.16.3/tools/." bin/Testy/
cd bin/Testy
export MONO_IOMAP=all
uruchom=(mono nunit3-console.exe ProfilowanieGrid.Testy.dll --inprocess --workers=0 --noresult --timeout=180000 "$@")
[ -n "${DISPLAY:-}" ] || uruchom=(xvfb-run -a -s "-screen 0 1280x1024x24" "${uruchom[@]}")
set +e
"${uruchom[@]}" | tee /tmp/testy.log
kod=${PIPESTATUS[0]}
set -e
sed -n 's/.*Test Count: [0-9]*, Passed: \([0-9]*\), Failed: \([0-9]*\).*/\1 passed, \2 failed/p' /tmp/testy.log
exit "$kod"

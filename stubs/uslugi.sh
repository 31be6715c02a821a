#!/usr/bin/env bash
# Starts what the program needs from stubs/: PostgreSQL (when not running), the GT stand-in
# database (seeded when missing; anew with --nowa-baza), the stand-in SQL Server on 127.0.0.1:1433
# and the stand-in update server on 127.0.0.1:8765. Run as root (it seeds through the postgres user).
set -euo pipefail
cd "$(dirname "$0")"
nasluchuje() { (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null; }
czekaj() { for _ in $(seq 1 120); do nasluchuje "$1" && return 0; sleep 0.5; done; echo "nothing listens on port $1" >&2; return 1; }
nasluchuje 5432 || { service postgresql start >/dev/null || pg_ctlcluster 15 main start; }
czekaj 5432
jest=$(runuser -u postgres -- psql -tAc "SELECT 1 FROM pg_database WHERE datname = 'gtfirma'")
if [ "${1:-}" = "--nowa-baza" ] || [ "$jest" != "1" ]; then
  runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 -f gt_baza.sql >/dev/null
fi
if ! nasluchuje 1433; then
  dotnet build SerwerSQL/SerwerSQL.vbproj -c Release -v q -nologo >/dev/null
  nohup dotnet SerwerSQL/bin/Release/net10.0/SerwerSQL.dll >/tmp/SerwerSQL.log 2>&1 &
fi
nasluchuje 8765 || nohup python3 -m http.server 8765 --bind 127.0.0.1 --directory aktualizacje >/tmp/aktualizacje.log 2>&1 &
czekaj 1433
czekaj 8765

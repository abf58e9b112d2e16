#!/usr/bin/env bash
# Starts what the programs and tests need: PostgreSQL (creating the MindMetriks_App database from
# database/schema.sql when it is missing) and the SQL Server stand-in on 127.0.0.1:1433.
# Idempotent: what already runs is left as it is. Run as root (PostgreSQL itself runs as postgres).
set -euo pipefail
cd "$(dirname "$0")/.."
port=1433

# PostgreSQL refuses to run as root: its cluster runs as the postgres user.
if ! pg_isready -q -h 127.0.0.1 -p 5432; then
  if [ -z "$(pg_lsclusters -h)" ]; then
    pg_createcluster "$(ls /usr/lib/postgresql | sort -n | tail -1)" main
  fi
  pg_lsclusters -h | while read -r version cluster _; do pg_ctlcluster "$version" "$cluster" start || true; done
  for _ in $(seq 60); do pg_isready -q -h 127.0.0.1 -p 5432 && break; sleep 1; done
fi
as_postgres() { (cd / && PGOPTIONS="-c client_min_messages=warning" runuser -u postgres -- psql -q -v ON_ERROR_STOP=1 "$@"); }
if [ "$(as_postgres -tAc "select 1 from pg_database where datname = 'MindMetriks_App'")" != "1" ]; then
  as_postgres < database/schema.sql
fi

# The SQL Server stand-in, built when its program is missing or older than its sources.
standin=stubs/SqlServerStandIn
if ! (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null; then
  dll=$standin/bin/Debug/net10.0/SqlServerStandIn.dll
  if [ ! -f "$dll" ] || [ -n "$(find $standin -maxdepth 1 -name '*.vb*' -newer "$dll")" ]; then
    dotnet build "$standin/SqlServerStandIn.vbproj" -v q -nologo >/tmp/sqlserver-standin-build.log 2>&1 ||
      { cat /tmp/sqlserver-standin-build.log; exit 1; }
  fi
  setsid nohup dotnet "$dll" "$port" >/tmp/sqlserver-standin.log 2>&1 < /dev/null &
  for _ in $(seq 60); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.5; done
  (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null || { cat /tmp/sqlserver-standin.log; exit 1; }
fi

# 002's licence stand-in (port in its App.config): a SOAP endpoint that refuses every licence.
if ! (exec 3<>/dev/tcp/127.0.0.1/8088) 2>/dev/null; then
  licence=stubs/LicenceService/bin/Debug/net48/LicenceService.exe
  if [ ! -f "$licence" ]; then
    dotnet build stubs/LicenceService/LicenceService.vbproj -v q -nologo >/tmp/licence-service-build.log 2>&1 ||
      { cat /tmp/licence-service-build.log; exit 1; }
  fi
  setsid nohup mono "$licence" >/tmp/licence-service.log 2>&1 < /dev/null &
  for _ in $(seq 30); do (exec 3<>/dev/tcp/127.0.0.1/8088) 2>/dev/null && break; sleep 0.5; done
fi

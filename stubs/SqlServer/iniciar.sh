#!/usr/bin/env bash
# Stand-in for SQL Server: builds it if needed and starts it in the background on 127.0.0.1:1433,
# handing the work to PostgreSQL on 127.0.0.1:5432 (which must already be running), with the
# repository's db folder as the schema. Does nothing if the port already answers.
# Log: /tmp/cyteria-sqlserver.log (SQLSERVER_LOG to change it; SQLSERVER_PORT for another port).
set -euo pipefail
cd "$(dirname "$0")"
PORTA="${SQLSERVER_PORT:-1433}"
LOG="${SQLSERVER_LOG:-/tmp/cyteria-sqlserver.log}"
DLL=bin/Release/net10.0/SqlServer.dll

responde() { (exec 3<>"/dev/tcp/127.0.0.1/$PORTA") 2>/dev/null; }

responde && exit 0

if [ ! -f "$DLL" ] || [ -n "$(find . -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$DLL")" ]; then
    dotnet build -c Release -nologo -v q -clp:ErrorsOnly >"$LOG.build" 2>&1 || { cat "$LOG.build"; exit 1; }
fi

setsid nohup dotnet "$DLL" --port "$PORTA" --pg-host 127.0.0.1 --pg-port 5432 --schema "$(cd ../../db 2>/dev/null && pwd || echo ../../db)" >>"$LOG" 2>&1 < /dev/null &

for _ in $(seq 1 150); do
    responde && exit 0
    sleep 0.2
done
echo "SQL Server stand-in did not answer on 127.0.0.1:$PORTA (see $LOG)" >&2
exit 1

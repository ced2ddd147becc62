#!/usr/bin/env bash
# Stand-in for the file API: builds (if needed) and starts the small HTTP file server in the background.
# Use: iniciar.sh [PORTA=5080] [PASTA=/tmp/cyteria/api] [TOKEN=$CYTERIA_TOKEN_API or cyteria-token]
# Idempotent: if the port already answers, nothing is started again.
set -e
cd "$(dirname "$0")"
PORTA="${1:-5080}"
PASTA="${2:-/tmp/cyteria/api}"
TOKEN="${3:-${CYTERIA_TOKEN_API:-cyteria-token}}"
DLL=bin/Release/net10.0/ApiArquivos.dll
LOG=/tmp/cyteria-api-arquivos-$PORTA.log

responde() { (exec 3<>"/dev/tcp/127.0.0.1/$PORTA") 2>/dev/null; }

if responde; then echo "API de arquivos já responde na porta $PORTA"; exit 0; fi
if [ ! -f "$DLL" ] || [ -n "$(find . -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$DLL")" ]; then
  dotnet build -c Release -v q -nologo ApiArquivos.vbproj >/tmp/cyteria-api-arquivos-build.log 2>&1 \
    || { cat /tmp/cyteria-api-arquivos-build.log; exit 1; }
fi
mkdir -p "$PASTA"
nohup dotnet "$DLL" --porta "$PORTA" --pasta "$PASTA" --token "$TOKEN" >"$LOG" 2>&1 &
for _ in $(seq 1 100); do
  if responde; then echo "API de arquivos na porta $PORTA (pasta $PASTA, log $LOG)"; exit 0; fi
  sleep 0.1
done
echo "a API de arquivos não respondeu na porta $PORTA; veja $LOG" >&2
cat "$LOG" >&2
exit 1

#!/usr/bin/env bash
# Stand-in for the update and licence FTP(S) server: start script. Adds the hosts entry for
# ftp.servidor.example, makes and trusts (system and Mono) its TLS certificate once, builds the
# server if needed and starts it in the background on 127.0.0.1:21, serving the folder read only.
# Usage: iniciar.sh [FOLDER]      (default /tmp/cyteria/ftp; run as root)
set -euo pipefail
DIR="$(cd "$(dirname "$0")" && pwd)"
HOST=ftp.servidor.example
PASTA="${1:-/tmp/cyteria/ftp}"
LOG=/tmp/cyteria-ftp.log
PID=/tmp/cyteria-ftp.pid
mkdir -p "$PASTA"

grep -qE "^[^#]*[[:space:]]$HOST([[:space:]]|\$)" /etc/hosts || echo "127.0.0.1 $HOST" >> /etc/hosts

# Self-signed certificate for the host name, trusted by the system and by Mono.
mkdir -p "$DIR/cert"
if [ ! -s "$DIR/cert/ftp.crt" ] || [ ! -s "$DIR/cert/ftp.key" ]; then
  openssl req -x509 -newkey rsa:2048 -nodes -sha256 -days 3650 -subj "/CN=$HOST" \
    -addext "subjectAltName=DNS:$HOST" -keyout "$DIR/cert/ftp.key" -out "$DIR/cert/ftp.crt" 2>/dev/null
fi
CA=/usr/local/share/ca-certificates/cyteria-ftp.crt
if ! cmp -s "$DIR/cert/ftp.crt" "$CA"; then
  cp "$DIR/cert/ftp.crt" "$CA"
  update-ca-certificates >/dev/null 2>&1   # Debian's Mono hook runs cert-sync here
fi
# cert-sync drops a replaced certificate with the same subject (and Mono may come after the trust),
# so Mono's store is checked and synced again when the certificate is not in it.
if command -v cert-sync >/dev/null && ! grep -qsF "$(sed -n 2p "$DIR/cert/ftp.crt")" /usr/share/.mono/new-certs/Trust/*; then
  cert-sync --quiet /etc/ssl/certs/ca-certificates.crt >/dev/null 2>&1 || true
fi

# Build when the binary is missing or older than its sources.
DLL="$DIR/bin/Release/net10.0/Ftp.dll"
if [ ! -f "$DLL" ] || [ -n "$(find "$DIR" -maxdepth 1 \( -name '*.vb' -o -name '*.vbproj' \) -newer "$DLL")" ]; then
  dotnet build "$DIR/Ftp.vbproj" -c Release -v q -nologo >/tmp/cyteria-ftp-build.log 2>&1 \
    || { cat /tmp/cyteria-ftp-build.log; exit 1; }
fi

# Restart: a server this script started before is stopped by its pid.
if [ -f "$PID" ] && kill -0 "$(cat "$PID")" 2>/dev/null; then
  kill "$(cat "$PID")"; while kill -0 "$(cat "$PID")" 2>/dev/null; do sleep 0.1; done
fi
setsid nohup dotnet "$DLL" --pasta "$PASTA" --endereco 127.0.0.1 --porta 21 \
  --cert "$DIR/cert/ftp.crt" --chave "$DIR/cert/ftp.key" >"$LOG" 2>&1 < /dev/null &
echo $! > "$PID"
for _ in $(seq 60); do
  grep -q ouvindo "$LOG" 2>/dev/null && exit 0
  kill -0 "$(cat "$PID")" 2>/dev/null || break
  sleep 0.25
done
echo "servidor FTP nao iniciou; veja $LOG" >&2; cat "$LOG" >&2; exit 1

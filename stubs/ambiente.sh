#!/usr/bin/env bash
# Starts on this machine what CYTERIA talks to: the database (PostgreSQL with db/), the stand-ins of
# stubs/ (SQL Server, FTP, file API) and the printer queue (CUPS with cups-pdf). Safe to run again;
# --recriar rebuilds the database from db/ (the tests do).
set -e
cd "$(dirname "$0")/.."
bash db/criar.sh "$@"
bash stubs/SqlServer/iniciar.sh
bash stubs/Ftp/iniciar.sh
bash stubs/ApiArquivos/iniciar.sh
# The printer: Debian's CUPS with cups-pdf (queue CUPS-PDF; the PDFs land in the user's ~/PDF).
pgrep -x cupsd >/dev/null || { cupsd; sleep 1; }
lpstat -p CUPS-PDF >/dev/null 2>&1 || lpadmin -p CUPS-PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null

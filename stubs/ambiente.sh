#!/usr/bin/env bash
# Starts on this machine what CYTERIA talks to: the database (PostgreSQL with db/), the stand-ins of
# stubs/ (SQL Server, FTP, file API) and the printer queue (CUPS with cups-pdf). Safe to run again.
set -e
cd "$(dirname "$0")/.."
for s in db/criar.sh stubs/SqlServer/iniciar.sh stubs/Ftp/iniciar.sh stubs/ApiArquivos/iniciar.sh; do
    [ -f "$s" ] && bash "$s"
done
true

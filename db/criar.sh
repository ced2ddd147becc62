#!/bin/bash
# Cria o banco cyteria no PostgreSQL 15 local (cluster Debian "15 main") a partir de db/*.sql.
# Uso (como root): db/criar.sh [--recriar]   (o nome do banco vem de CYTERIA_BANCO, padrão cyteria)
#   sobe o cluster se estiver parado; cria o papel cyteria (senha cyteria) e o banco cyteria
#   (dono cyteria) se faltarem; roda os .sql em ordem de nome quando o banco é novo (ainda sem
#   as tabelas) ou, com --recriar, depois de apagá-lo e criá-lo de novo. Os .sql rodam como
#   cyteria, por TCP em 127.0.0.1.
set -euo pipefail
DIR="$(cd "$(dirname "$0")" && pwd)"
BANCO="${CYTERIA_BANCO:-cyteria}"

pg_lsclusters -h 15 main | grep -q online || pg_ctlcluster 15 main start
PORTA="$(pg_lsclusters -h 15 main | awk '{print $3}')"

# consulta como o usuário postgres: su_psql BANCO SQL
su_psql() { (cd / && runuser -u postgres -- psql -X -q -t -A -v ON_ERROR_STOP=1 -p "$PORTA" -d "$1" -c "$2"); }

[ "$(su_psql postgres "SELECT 1 FROM pg_roles WHERE rolname = 'cyteria'")" = 1 ] ||
    su_psql postgres "CREATE ROLE cyteria LOGIN PASSWORD 'cyteria'"

if [ "${1:-}" = "--recriar" ]; then
    su_psql postgres "DROP DATABASE IF EXISTS $BANCO WITH (FORCE)"
fi
[ "$(su_psql postgres "SELECT 1 FROM pg_database WHERE datname = '$BANCO'")" = 1 ] ||
    su_psql postgres "CREATE DATABASE $BANCO OWNER cyteria ENCODING 'UTF8' TEMPLATE template0"

# banco já montado: nada a fazer
[ "$(su_psql "$BANCO" "SELECT to_regclass('gc_pdv') IS NOT NULL")" = t ] && exit 0

ARQS=()
for f in "$DIR"/*.sql; do ARQS+=(-f "$f"); done
PGPASSWORD=cyteria PGOPTIONS='-c client_min_messages=warning' \
    psql -X -q -1 -v ON_ERROR_STOP=1 -h 127.0.0.1 -p "$PORTA" -U cyteria -d "$BANCO" "${ARQS[@]}" >/dev/null

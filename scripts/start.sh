#!/usr/bin/env bash
# Starts the program: MariaDB up on 127.0.0.1:$MDB_PORT, the databases made from db/ when missing, the settings
# file beside the program pointing at that server (written only when absent), then the program under Mono
# (in a private Xvfb when no DISPLAY is set).
set -euo pipefail
cd "$(dirname "$0")/.."
MDB_PORT="${MDB_PORT:-3307}" MDB_ROOT_PW="${MDB_ROOT_PW:-rootpw}"
export MDB_PORT MDB_ROOT_PW FONTCONFIG_FILE="$PWD/scripts/fonts.conf" MONO_IOMAP=all LANG=pt_BR.UTF-8
scripts/mariadb-start.sh
dotnet build src/FluxodeCaixaNET.vbproj -v q -nologo >/dev/null
BIN=src/bin/Debug/net48
db() { mariadb --no-defaults --protocol=TCP -h127.0.0.1 -P"$MDB_PORT" -uroot -p"$MDB_ROOT_PW" "$@"; }
if ! db -e 'select 1 from fin.configuracoes limit 1' >/dev/null 2>&1; then
  db -e 'create database if not exists fin; create database if not exists selteza'
  db < db/selteza.sql && db fin < db/schema.sql
fi
[ -f "$BIN/FluxodeCaixa.ini" ] || printf '%s\n' servidor=127.0.0.1 "porta=$MDB_PORT" usuario=root "senha=$MDB_ROOT_PW" banco=fin \
  senha_admin=admin "pasta_atualizacao=$PWD/atualizacao" > "$BIN/FluxodeCaixa.ini"
if [ -n "${DISPLAY:-}" ]; then exec mono "$BIN/FluxodeCaixaNET.exe"; else exec scripts/with-xvfb.sh mono "$BIN/FluxodeCaixaNET.exe"; fi

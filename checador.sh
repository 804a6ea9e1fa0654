#!/usr/bin/env bash
# ./checador.sh test   installs what is missing, builds, brings up MariaDB and runs all the tests.
# ./checador.sh start  starts the program: MariaDB up with db/ loaded, the local store created
#                      from db/local.sql when missing, es-MX culture and a display.
# Run as root (it installs Debian packages and starts MariaDB).
set -euo pipefail
cd "$(dirname "$0")"
raiz=$(pwd)

export DEBIAN_FRONTEND=noninteractive LANG=es_MX.UTF-8
pantalla="-screen 0 1024x768x24 -noreset"
paquetes="mono-devel libmono-system-windows-forms4.0-cil libmono-sqlite4.0-cil libmono-system-xml-linq4.0-cil
    libmono-system-runtime-serialization4.0-cil libmono-system-management4.0-cil sqlite3 xvfb xauth mariadb-server"
if ! dpkg -s $paquetes >/dev/null 2>&1; then
    apt-get update
    apt-get install -y --no-install-recommends $paquetes
fi

mariadb_propio=0
if ! mariadb-admin ping >/dev/null 2>&1; then
    service mariadb start
    mariadb_propio=1
fi
for i in $(seq 60); do mariadb-admin ping >/dev/null 2>&1 && break; sleep 1; done
mariadb < db/central.sql
terminar() { if [ "$mariadb_propio" = 1 ]; then service mariadb stop >/dev/null; fi; }
trap terminar EXIT

case "${1:-}" in
test)
    DOTNET_CLI_UI_LANGUAGE=en xvfb-run -a -s "$pantalla" \
        dotnet test tests/ChecadorLocal082024.Tests/ChecadorLocal082024.Tests.vbproj
    ;;
start)
    dotnet build src/ChecadorLocal082024.vbproj
    cd src/bin/Debug/net48
    almacen='C:\Welrevia.Net\Checador\WelreviaAsistencias.mdb'
    [ -f "$almacen" ] || sqlite3 "$almacen" < "$raiz/db/local.sql" >/dev/null
    if [ -n "${DISPLAY:-}" ]; then
        mono ChecadorLocal082024.exe
    else
        xvfb-run -a -s "$pantalla" mono ChecadorLocal082024.exe
    fi
    ;;
*)
    echo "uso: $0 test|start" >&2
    exit 2
    ;;
esac

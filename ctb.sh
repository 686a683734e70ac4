#!/usr/bin/env bash
# CTB.NET: instala o que falta, compila, testa e inicia o programa.
#   bash ctb.sh test    instala dependências, compila tudo e roda os testes
#   bash ctb.sh start   compila se preciso e inicia o programa (MariaDB privado + Xvfb se não houver DISPLAY)
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$(pwd)
export LANG=pt_BR.UTF-8 LC_ALL=pt_BR.UTF-8 MONO_IOMAP=all
export CTB_DB_PORT=${CTB_DB_PORT:-3307}

instalar() {
    local falta=()
    command -v mono >/dev/null || falta+=(mono-complete)
    command -v xvfb-run >/dev/null || falta+=(xvfb xauth)
    command -v mariadbd >/dev/null || command -v mysqld >/dev/null || falta+=(mariadb-server)
    command -v mariadb >/dev/null || falta+=(mariadb-client)
    locale -a 2>/dev/null | grep -qi '^pt_BR.utf8$' || falta+=(locales)
    if [ ${#falta[@]} -gt 0 ]; then
        apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${falta[@]}" >/dev/null
    fi
    if ! locale -a 2>/dev/null | grep -qi '^pt_BR.utf8$'; then
        sed -i 's/^# *pt_BR.UTF-8/pt_BR.UTF-8/' /etc/locale.gen && locale-gen >/dev/null
    fi
}

compilar() {
    dotnet build "$ROOT/$1" -c Debug -v q -nologo
}


case "${1:-}" in
    test)
        instalar
        compilar tests/CTBNET.Tests.vbproj
        bash db/mariadb.sh start
        trap 'bash "$ROOT/db/mariadb.sh" stop' EXIT
        RUNNER=$(ls -d ~/.nuget/packages/xunit.runner.console/*/tools/net472 | tail -1)
        set +e
        xvfb-run -a -s "-screen 0 1280x1024x24" mono "$RUNNER/xunit.console.exe" tests/bin/Debug/net48/CTBNET.Tests.dll -parallel none -noshadow -xml /tmp/ctbnet-tests.xml
        rc=$?
        set -e
        python3 - <<'PY'
import xml.etree.ElementTree as E
a = E.parse('/tmp/ctbnet-tests.xml').getroot().find('assembly')
print(f"{a.get('passed')} passed, {a.get('failed')} failed, {a.get('skipped')} skipped")
PY
        exit $rc ;;
    start)
        instalar
        [ -f src/bin/Debug/net48/CTBNET.exe ] || compilar src/CTBNET.vbproj
        bash db/mariadb.sh start
        trap 'bash "$ROOT/db/mariadb.sh" stop' EXIT
        if [ -z "${DISPLAY:-}" ]; then
            xvfb-run -a -s "-screen 0 1280x1024x24" mono src/bin/Debug/net48/CTBNET.exe
        else
            mono src/bin/Debug/net48/CTBNET.exe
        fi ;;
    *) echo "uso: bash ctb.sh test|start" >&2; exit 2 ;;
esac

#!/usr/bin/env bash
# CTB.NET: instala o que falta, compila, testa e inicia o programa.
#   bash ctb.sh test [opções do xunit, p.ex. -class CTBNET.Tests.X]
#                       instala dependências, compila tudo e roda os testes
#   bash ctb.sh start   compila se preciso e inicia o programa (MariaDB privado + Xvfb se não houver DISPLAY)
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$(pwd)
export LANG=pt_BR.UTF-8 LC_ALL=pt_BR.UTF-8 MONO_IOMAP=all
export CTB_DB_PORT=${CTB_DB_PORT:-3307}
# servidor de atualizações, web services e download da assistência remota: os substitutos locais
export CTBNET_SERVIDOR="${CTBNET_SERVIDOR:-file://$ROOT/stubs/servidor/}"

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
        # o executor fica ao lado do programa: My.Application.Info.DirectoryPath é a pasta dele
        RUNNER=$(ls -d ~/.nuget/packages/xunit.runner.console/*/tools/net472 | tail -1)
        BIN=tests/bin/Debug/net48
        cp -n "$RUNNER"/xunit.console.exe "$RUNNER"/xunit.console.exe.config "$RUNNER"/xunit.runner.*.dll $BIN/
        rm -f /tmp/ctbnet-tests-$CTB_DB_PORT.xml
        # o diálogo de arquivos do Mono precisa de uma pasta inicial que exista
        mkdir -p ~/Desktop; rm -f ~/.mono/mwf_config
        set +e
        # um diálogo que nenhum teste responde prenderia o teste: o timeout encerra a rodada
        timeout 1800 xvfb-run -a -s "-screen 0 1280x1024x24" mono $BIN/xunit.console.exe $BIN/CTBNET.Tests.dll -parallel none -noshadow -noappdomain -xml /tmp/ctbnet-tests-$CTB_DB_PORT.xml "${@:2}"
        rc=$?
        set -e
        bash db/mariadb.sh stop >/dev/null; trap - EXIT   # a última linha é a contagem
        # o resultado é o do XML: o Mono pode sair com erro depois de gravá-lo, ao finalizar formulários
        [ $rc -eq 0 ] || echo "(o executor de testes saiu com o código $rc)"
        echo
        python3 - <<'PY'
import os, sys
import xml.etree.ElementTree as E
X = '/tmp/ctbnet-tests-%s.xml' % os.environ['CTB_DB_PORT']
if not os.path.exists(X):
    print("o executor de testes não terminou (sem o XML)", file=sys.stderr)
    print("0 passed, 0 failed")
    sys.exit(1)
else:
    a = E.parse(X).getroot().find('assembly')
    falhas = int(a.get('failed')) + int(a.get('errors', '0'))
    print(f"{a.get('passed')} passed, {falhas} failed")
    sys.exit(1 if falhas or int(a.get('total')) == 0 else 0)
PY
        ;;
    start)
        instalar
        [ -f src/bin/Debug/net48/CTBNET.exe ] || compilar src/CTBNET.vbproj
        bash db/mariadb.sh start
        trap 'bash "$ROOT/db/mariadb.sh" stop' EXIT
        # o perfil de conexão ativo, como frmMySqlConfig o grava, apontado para o MariaDB privado
        csharp -e 'var k = @"HKEY_CURRENT_USER\Software\Fabrikam Labs\CTB.NET"; Microsoft.Win32.Registry.SetValue(k, "MySqlHostName", "127.0.0.1"); Microsoft.Win32.Registry.SetValue(k, "MySqlUserName", "root"); Microsoft.Win32.Registry.SetValue(k, "MySqlPassWord", ""); Microsoft.Win32.Registry.SetValue(k, "MySqlPort", "'"$CTB_DB_PORT"'");'
        # Depois de uma atualização o programa se reinicia (outro processo mono): o banco e o Xvfb
        # ficam até o último terminar.
        programa='mono src/bin/Debug/net48/CTBNET.exe; while pgrep -f "^[^ ]*mono [^ ]*CTBNET[.]exe" >/dev/null; do sleep 1; done'
        if [ -z "${DISPLAY:-}" ]; then
            xvfb-run -a -s "-screen 0 1280x1024x24" bash -c "$programa"
        else
            bash -c "$programa"
        fi ;;
    *) echo "uso: bash ctb.sh test|start" >&2; exit 2 ;;
esac

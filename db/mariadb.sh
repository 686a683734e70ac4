#!/usr/bin/env bash
# Servidor MariaDB particular do CTB.NET (para rodar e testar o programa).
#
#   db/mariadb.sh start   inicia o servidor (cria a pasta de dados na primeira vez) e
#                         recarrega os bancos: schema.sql, ctb_demo (empresa.sql) e demo.sql
#   db/mariadb.sh stop    para o servidor pelo arquivo de PID
#
# Variáveis: CTB_DB_DIR (pasta, padrão /tmp/ctbnet-mariadb), CTB_DB_PORT (padrão 3307),
# CTB_DB_PASS (senha do root, padrão vazia; vale para a pasta criada com ela).
# Escuta só em 127.0.0.1; root@127.0.0.1 entra por TCP. O MariaDB é instalado por ctb.sh.
set -euo pipefail

PASTA_DB="$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)"
DIR="${CTB_DB_DIR:-/tmp/ctbnet-mariadb}"
PORTA="${CTB_DB_PORT:-3307}"
SENHA="${CTB_DB_PASS:-}"
DADOS="$DIR/data"
SOCKET="$DIR/mysqld.sock"
PIDFILE="$DIR/mysqld.pid"
LOG="$DIR/mysqld.log"

# Cliente por TCP como root (a senha vai pelo ambiente, fora da linha de comando).
cliente() {
  MYSQL_PWD="$SENHA" mariadb --no-defaults --protocol=TCP -h127.0.0.1 -P"$PORTA" -uroot \
    --default-character-set=utf8mb4 "$@"
}

rodando() {
  [ -f "$PIDFILE" ] && kill -0 "$(cat "$PIDFILE")" 2>/dev/null
}

inicializar() {
  echo "Criando a pasta de dados em $DADOS..."
  mkdir -p "$DIR"
  mariadb-install-db --no-defaults --user=root --datadir="$DADOS" \
    --auth-root-authentication-method=normal --skip-test-db \
    --lower-case-table-names=1 >"$DIR/install.log" 2>&1 \
    || { cat "$DIR/install.log"; exit 1; }
  touch "$DIR/.novo"
}

iniciar_servidor() {
  rm -f "$PIDFILE"
  # setsid: o servidor segue rodando depois que este script termina.
  setsid mariadbd --no-defaults --user=root --datadir="$DADOS" \
    --port="$PORTA" --bind-address=127.0.0.1 --socket="$SOCKET" --pid-file="$PIDFILE" \
    --skip-name-resolve --lower-case-table-names=1 --log-error="$LOG" \
    </dev/null >/dev/null 2>&1 &
  local pid=$! i
  for i in $(seq 1 60); do
    # Saiu (porta ocupada, pasta com problema...): não confundir com outro servidor na porta.
    kill -0 "$pid" 2>/dev/null || break
    if [ -f "$PIDFILE" ] && MYSQL_PWD="$SENHA" mariadb-admin --no-defaults --protocol=TCP -h127.0.0.1 -P"$PORTA" -uroot ping >/dev/null 2>&1 \
       || { [ -f "$DIR/.novo" ] && mariadb-admin --no-defaults -S "$SOCKET" -uroot ping >/dev/null 2>&1; }; then
      return 0
    fi
    sleep 1
  done
  echo "O MariaDB não iniciou. Fim de $LOG:" >&2
  tail -n 30 "$LOG" >&2 || true
  exit 1
}

# Na primeira vez: root também em 127.0.0.1 (com --skip-name-resolve o TCP não casa com
# localhost) e a senha de CTB_DB_PASS.
configurar_root() {
  [ -f "$DIR/.novo" ] || return 0
  local s="${SENHA//\'/\'\'}"
  mariadb --no-defaults -S "$SOCKET" -uroot <<SQL
CREATE USER IF NOT EXISTS 'root'@'127.0.0.1';
ALTER USER 'root'@'localhost', 'root'@'127.0.0.1' IDENTIFIED BY '$s';
GRANT ALL PRIVILEGES ON *.* TO 'root'@'127.0.0.1' WITH GRANT OPTION;
FLUSH PRIVILEGES;
SQL
  rm -f "$DIR/.novo"
}

carregar() {
  echo "Recarregando os bancos..."
  local banco
  for banco in $(cliente -N -B -e "SELECT SCHEMA_NAME FROM information_schema.SCHEMATA WHERE SCHEMA_NAME NOT IN ('mysql','information_schema','performance_schema','sys')"); do
    cliente -e "DROP DATABASE \`$banco\`"
  done
  cliente < "$PASTA_DB/schema.sql"
  cliente -e "CREATE DATABASE \`ctb_demo\` DEFAULT CHARACTER SET latin1"
  cliente ctb_demo < "$PASTA_DB/empresa.sql"
  cliente < "$PASTA_DB/demo.sql"
}

case "${1:-}" in
  start)
    if ! rodando; then
      [ -d "$DADOS/mysql" ] || inicializar
      iniciar_servidor
      configurar_root
    fi
    carregar
    echo "MariaDB em 127.0.0.1:$PORTA (PID $(cat "$PIDFILE"), dados em $DADOS)."
    ;;
  stop)
    if ! rodando; then
      echo "O MariaDB não está rodando ($PIDFILE)."
      rm -f "$PIDFILE"
      exit 0
    fi
    pid="$(cat "$PIDFILE")"
    kill "$pid"
    for i in $(seq 1 60); do
      kill -0 "$pid" 2>/dev/null || { echo "MariaDB parado."; rm -f "$PIDFILE"; exit 0; }
      sleep 1
    done
    echo "O MariaDB (PID $pid) não parou em 60 s." >&2
    exit 1
    ;;
  *)
    echo "Uso: $0 start|stop" >&2
    exit 2
    ;;
esac

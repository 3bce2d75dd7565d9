#!/usr/bin/env bash
# bash run.sh test   installs what is needed, builds everything and runs every test (on a fresh test database)
# bash run.sh start  builds and starts the site on http://127.0.0.1:8080/ (its database keeps its data)
# bash run.sh stop   stops the site
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=$ROOT/run
export MONO_IOMAP=all

install() {
  local need="" p
  for p in mono-devel mono-fastcgi-server4 nginx-light postgresql odbc-postgresql unixodbc; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
  done
  if [ -n "$need" ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
  fi
}

# database NAME [fresh]: starts PostgreSQL; creates and loads NAME when it is missing (or always, with fresh).
database() {
  local ver
  ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
  pg_lsclusters -h | grep -q "^$ver main" || pg_createcluster "$ver" main >/dev/null
  pg_ctlcluster "$ver" main start >/dev/null 2>&1 || true
  local sql="runuser -u postgres -- psql -q -v ON_ERROR_STOP=1"
  $sql -tc "SELECT 1 FROM pg_roles WHERE rolname='lordavex'" | grep -q 1 || $sql -c "CREATE ROLE lordavex LOGIN PASSWORD 'lordavex'"
  [ "${2:-}" = fresh ] && $sql -c "DROP DATABASE IF EXISTS $1"
  if ! $sql -tc "SELECT 1 FROM pg_database WHERE datname='$1'" | grep -q 1; then
    $sql -c "CREATE DATABASE $1 OWNER lordavex"
    $sql -d "$1" -f stubs/sqlserver.sql -c "ALTER SCHEMA dbo OWNER TO lordavex"
    PGPASSWORD=lordavex psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U lordavex -d "$1" -f db/schema.sql
  fi
}

build() {
  dotnet build LordaVex.slnx -v q -nologo
}

# serve SITE PORT DATABASE: fastcgi-mono-server4 on PORT+1000 behind nginx on PORT.
serve() {
  local site=$1 port=$2 fcgi=$(($2 + 1000))
  stop "$port"
  mkdir -p "$RUN"
  sed -i "s/Initial Catalog=[^;]*;/Initial Catalog=$3;/" "$site/web.config"
  nohup fastcgi-mono-server4 /applications=/:"$site" /socket=tcp:127.0.0.1:$fcgi >"$RUN/fastcgi-$port.log" 2>&1 &
  echo $! >"$RUN/fastcgi-$port.pid"
  cat >"$RUN/nginx-$port.conf" <<CONF
pid $RUN/nginx-$port.pid;
error_log $RUN/nginx-$port.log;
events {}
http {
  access_log off;
  charset utf-8;
  server {
    listen 127.0.0.1:$port;
    root $site;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$fcgi;
    }
  }
}
CONF
  nginx -c "$RUN/nginx-$port.conf"
  for _ in $(seq 60); do
    curl -sf -o /dev/null "http://127.0.0.1:$port/login.ashx" && return 0
    sleep 1
  done
  echo "the site on port $port did not answer" >&2
  return 1
}

stop() {
  [ -f "$RUN/nginx-$1.pid" ] && nginx -c "$RUN/nginx-$1.conf" -s stop 2>/dev/null || true
  [ -f "$RUN/fastcgi-$1.pid" ] && kill "$(cat "$RUN/fastcgi-$1.pid")" 2>/dev/null || true
  rm -f "$RUN/fastcgi-$1.pid"
}

case "${1:-}" in
  test)
    install
    build
    database lordavex_test fresh
    rm -rf site-test && cp -r site site-test
    serve "$ROOT/site-test" 8081 lordavex_test
    trap 'stop 8081' EXIT
    SITE_URL=http://127.0.0.1:8081/ dotnet test LordaVex.slnx --no-build -nologo -m:1
    ;;
  start)
    install
    build
    database lordavex
    serve "$ROOT/site" 8080 lordavex
    echo "Site: http://127.0.0.1:8080/ (sign in at http://127.0.0.1:8080/login.ashx)"
    echo "  http://127.0.0.1:8080/Refeicoes.aspx"
    echo "  http://127.0.0.1:8080/Horariospessoal.aspx"
    echo "  http://127.0.0.1:8080/relatorios/rptPontoEmpPagina.aspx"
    echo "  http://127.0.0.1:8080/relatorios/rptPontoResumoMensalEmpPagina.aspx"
    ;;
  stop)
    stop 8080
    ;;
  *)
    echo "usage: bash run.sh test|start|stop" >&2
    exit 2
    ;;
esac

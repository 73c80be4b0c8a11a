#!/usr/bin/env bash
# The discount voucher site: bash run.sh start | stop | test
#   start  installs what is missing, starts PostgreSQL (creating the database on first use),
#          builds the site and serves it through fastcgi-mono-server4 and nginx
#   stop   stops the site (PostgreSQL stays up)
#   test   start, then the tests (which reload the database's schema and seed rows), then stop
set -euo pipefail
cd "$(dirname "$0")"
export SITE_PORT=${SITE_PORT:-8080}   # nginx serves http://127.0.0.1:$SITE_PORT/IP/DiscountVoucher.aspx
FCGI_PORT=${FCGI_PORT:-9000}          # fastcgi-mono-server4, behind nginx
DB=discountvoucher
SITE=$PWD/build/site
RUN=$PWD/build/run

install() {
  local need=() p
  for p in mono-runtime libmono-system-web4.0-cil libmono-system-web-extensions4.0-cil libmono-system-data4.0-cil \
           mono-fastcgi-server4 nginx-light libjs-jquery libjs-jquery-ui libjs-jquery-ui-theme-cupertino postgresql-15; do
    dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
  done
  if [ ${#need[@]} -gt 0 ]; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}"
  fi
}

database() {
  pg_ctlcluster 15 main start 2>/dev/null || pg_ctlcluster 15 main status >/dev/null
  pg() { (cd / && su postgres -c "psql -qtAc \"$1\""); }
  [ "$(pg "SELECT 1 FROM pg_roles WHERE rolname = 'voucher'")" = 1 ] || pg "CREATE ROLE voucher LOGIN PASSWORD 'voucher'"
  if [ "$(pg "SELECT 1 FROM pg_database WHERE datname = '$DB'")" != 1 ]; then
    pg "CREATE DATABASE $DB OWNER voucher"
    PGPASSWORD=voucher psql -q -h 127.0.0.1 -U voucher -d $DB -v ON_ERROR_STOP=1 -f src/db/schema.sql -f src/db/seed.sql
  fi
}

start() {
  install
  database
  dotnet build src/App.vbproj -nologo -v q
  dotnet build stubs/SignIn/SignIn.vbproj -nologo -v q
  stop
  mkdir -p "$RUN"
  (cd "$RUN" && exec nohup fastcgi-mono-server4 /applications=/:"$SITE"/ /socket=tcp:127.0.0.1:$FCGI_PORT >fastcgi.log 2>&1) &
  echo $! >"$RUN/fastcgi.pid"
  sed -e "s|@RUN@|$RUN|g" -e "s|@SITE@|$SITE|g" -e "s|@PORT@|$SITE_PORT|g" -e "s|@FCGI_PORT@|$FCGI_PORT|g" -e "s|@STUBS@|$PWD/stubs|g" \
    src/nginx.conf >"$RUN/nginx.conf"
  nginx -c "$RUN/nginx.conf"
  local url=http://127.0.0.1:$SITE_PORT/IP/DiscountVoucher.aspx i
  for i in $(seq 60); do
    [ "$(curl -s -o /dev/null -w '%{http_code}' "$url")" = 200 ] && { echo "serving $url"; return 0; }
    sleep 1
  done
  echo "the site did not answer at $url; see $RUN/fastcgi.log" >&2
  return 1
}

stop() {
  [ -f "$RUN/nginx.pid" ] && nginx -c "$RUN/nginx.conf" -s stop 2>/dev/null || true
  [ -f "$RUN/fastcgi.pid" ] && kill "$(cat "$RUN/fastcgi.pid")" 2>/dev/null || true
  rm -f "$RUN/fastcgi.pid"
}

case "${1:-}" in
  start) start ;;
  stop) stop ;;
  test)
    install
    dotnet build tests/App.Tests/App.Tests.vbproj -nologo -v q
    trap stop EXIT
    start
    dotnet test tests/App.Tests/App.Tests.vbproj -nologo --no-build ;;
  *) echo "usage: bash run.sh start|stop|test" >&2; exit 2 ;;
esac

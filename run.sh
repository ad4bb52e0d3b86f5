#!/usr/bin/env bash
# Builds, starts, stops and tests the urine microscopy result screen on this machine's loopback:
# PostgreSQL on 127.0.0.1:54329, fastcgi-mono-server4 on 127.0.0.1:9090, nginx on 127.0.0.1:8090.
# Usage: ./run.sh start | stop | test (test starts the program, then runs the tests against it)
set -euo pipefail
cd "$(dirname "$0")"
PGBIN=/usr/lib/postgresql/15/bin PGDATA=/tmp/urinelab-pg PGPORT=54329 RUN=/tmp/urinelab-run WEBPORT=8090 FCGIPORT=9090
export PGOPTIONS="-c client_min_messages=warning"

db() { # starts PostgreSQL, making its data folder the first time
  if [ ! -d $PGDATA ]; then
    mkdir -p $PGDATA && chown postgres $PGDATA
    su postgres -c "$PGBIN/initdb -A trust -D $PGDATA" >/dev/null
  fi
  su postgres -c "$PGBIN/pg_ctl -D $PGDATA status" >/dev/null ||
    su postgres -c "$PGBIN/pg_ctl -D $PGDATA -w -l $PGDATA/log -o '-p $PGPORT -k /tmp -c listen_addresses=127.0.0.1' start" >/dev/null
}
sql() { psql -h 127.0.0.1 -p $PGPORT -U postgres -v ON_ERROR_STOP=1 -q "$@"; }

start() {
  dotnet build -nologo -v q src/App.vbproj && dotnet build -nologo -v q stubs/Stubs.vbproj
  npm ci --no-audit --no-fund --silent && mkdir -p site/Scripts && cp node_modules/jquery/dist/jquery.min.js site/Scripts/
  mkdir -p site/jqueryui/css/cupertino site/CSS && cp -r node_modules/jquery-ui-themes/themes/cupertino/images site/jqueryui/css/cupertino/
  cp node_modules/jquery-ui-themes/themes/cupertino/jquery-ui.css site/jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css
  cp node_modules/jquery-datetimepicker/jquery.datetimepicker.css site/CSS/
  db
  if ! sql -d urinelab -c "SELECT 1" >/dev/null 2>&1; then
    sql -c "CREATE DATABASE urinelab" && sql -d urinelab -f src/schema.sql -f stubs/sample-data.sql
  fi
  mkdir -p $RUN
  if ! [ -f $RUN/fastcgi.pid ] || ! kill -0 "$(cat $RUN/fastcgi.pid)" 2>/dev/null; then
    fastcgi-mono-server4 /applications=/:"$PWD/site" /socket=tcp:127.0.0.1:$FCGIPORT >$RUN/fastcgi.log 2>&1 &
    echo $! >$RUN/fastcgi.pid
  fi
  cat >$RUN/nginx.conf <<CONF
daemon off;
pid $RUN/nginx.pid;
error_log $RUN/nginx-error.log;
events {}
http {
  access_log off;
  client_body_temp_path $RUN/body;
  fastcgi_temp_path $RUN/fastcgi;
  server {
    listen 127.0.0.1:$WEBPORT;
    root $PWD/site;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:$FCGIPORT;
    }
  }
}
CONF
  if ! [ -f $RUN/nginx.pid ] || ! kill -0 "$(cat $RUN/nginx.pid)" 2>/dev/null; then
    nginx -c $RUN/nginx.conf >$RUN/nginx.log 2>&1 &
  fi
  for _ in $(seq 60); do curl -sf -o /dev/null http://127.0.0.1:$WEBPORT/Login.aspx && break; sleep 1; done
  echo "Open: http://127.0.0.1:$WEBPORT/Login.aspx?HoCode=HO&UserCode=LABUSER&UserName=Lab+User&OutletCode=OUT1&LbCode=L1&ReturnUrl=%2FLabResult%2FResultUrineMicroscopy.aspx%3FBmcSlno%3DBS1001%26bmcCnt%3D1%26Mainpro%3DURINE%26Subpro%3DUM%26namemainproc%3DUrine%2BRoutine%26TestName%3DUrine%2BMicroscopy%26ptType%3D"
}

stop() {
  for p in nginx fastcgi; do [ -f $RUN/$p.pid ] && kill "$(cat $RUN/$p.pid)" 2>/dev/null; rm -f $RUN/$p.pid; done
  su postgres -c "$PGBIN/pg_ctl -D $PGDATA -m fast stop" >/dev/null 2>&1 || true
}

case "${1:-}" in
  start) start ;;
  stop) stop ;;
  test) start >/dev/null; dotnet test tests/Tests.vbproj ;;
  *) echo "usage: $0 start | stop | test"; exit 2 ;;
esac

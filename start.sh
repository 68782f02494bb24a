#!/usr/bin/env bash
# Builds the site and serves src/ at http://127.0.0.1:8080/ (nginx in front of mono-fastcgi-server4).
# `./start.sh test` runs the tests against it, then stops it again.
set -e
cd "$(dirname "$0")"
root=$PWD/src run=/tmp/webapplication1
dotnet build src -nologo -v q
[ -f src/OrderSystem.mdb ] || sqlite3 src/OrderSystem.mdb < src/OrderSystem.sql
mkdir -p $run
cat > $run/nginx.conf <<CONF
pid $run/nginx.pid;
error_log $run/error.log;
events {}
http {
  access_log off;
  server {
    listen 127.0.0.1:8080;
    root $root;
    index index.aspx;
    location / {
      include /etc/nginx/fastcgi_params;
      fastcgi_param PATH_INFO "";
      fastcgi_param SCRIPT_FILENAME \$document_root\$fastcgi_script_name;
      fastcgi_pass 127.0.0.1:9000;
    }
  }
}
CONF
fastcgi-mono-server4 --applications=/:$root --socket=tcp:127.0.0.1:9000 > $run/mono.log 2>&1 &
trap "nginx -c $run/nginx.conf -s stop; kill $!" EXIT
trap exit INT TERM
nginx -c $run/nginx.conf
until curl -sf -o /dev/null http://127.0.0.1:8080/; do sleep 1; done
echo "Serving http://127.0.0.1:8080/"
if [ "$1" = test ]; then dotnet test tests -nologo; else wait; fi

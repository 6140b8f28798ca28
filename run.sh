#!/bin/bash
# Starts the site: PostgreSQL with src/Schema.sql (keeping the data it finds), the FastCGI server and nginx
# on 127.0.0.1:8080; Ctrl+C stops it. "bash run.sh test" starts a copy of the site on a fresh database and
# ports 8081/9001 instead, runs the tests against it and stops it again.
set -e
cd "$(dirname "$0")"
export PATH="$PWD/stubs:$PATH" MONO_IOMAP=all
dotnet build src/App.vbproj -nologo -v q
ln -sfn ../stubs/Login.aspx src/Login.aspx
service postgresql start
su postgres -c "psql -q" <<'SQL'
SELECT 'CREATE ROLE tvrooms LOGIN PASSWORD ''tvrooms''' WHERE NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'tvrooms')\gexec
SQL
site=src db=tvrooms http=8080 fcgi=9000
if [ "$1" = test ]; then
    site=$(mktemp -d) db=tvrooms_test http=8081 fcgi=9001
    cp -rL src/. "$site" && rm -rf "$site/App_Data"
    sed -i "s/Database=tvrooms/Database=$db/" "$site/web.config"
    su postgres -c "dropdb --if-exists $db"
fi
su postgres -c "psql -tc \"SELECT 1 FROM pg_database WHERE datname = '$db'\"" | grep -q 1 || su postgres -c "createdb -O tvrooms $db"
PGPASSWORD=tvrooms psql -q -h 127.0.0.1 -U tvrooms -d $db -f src/Schema.sql
conf=/tmp/tvrooms-nginx-$http.conf
sed "s/8080/$http/g; s/9000/$fcgi/g" nginx.conf > $conf
fastcgi-mono-server4 /applications=/:"$(realpath $site)" /socket=tcp:127.0.0.1:$fcgi & fcgi_pid=$!
nginx -p "$PWD" -c $conf
trap 'nginx -p "$PWD" -c $conf -s stop 2>/dev/null; kill $fcgi_pid' EXIT
for i in $(seq 60); do curl -sf -o /dev/null http://127.0.0.1:$http/Login.aspx && break; sleep 2; done
if [ "$1" = test ]; then
    SITE_URL=http://127.0.0.1:$http SITE_DIR=$site dotnet test tests -nologo
else
    echo "Open http://127.0.0.1:$http/TV/TVRooms.aspx and sign in as user ADMIN, hospital H01."
    wait $fcgi_pid
fi

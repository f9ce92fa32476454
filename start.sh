#!/usr/bin/env bash
# Builds the site and starts it on 127.0.0.1:8080: PostgreSQL with the sample schema, Mono's
# FastCGI server and nginx in front of it. "bash start.sh test" then runs the tests against it.
set -e
cd "$(dirname "$0")"
root=$PWD

pg_ctlcluster 15 main start >/dev/null 2>&1 || true
su postgres -c "psql -q" <<'SQL'
DO $$ BEGIN
    IF NOT EXISTS (SELECT FROM pg_roles WHERE rolname = 'cas') THEN CREATE ROLE cas LOGIN PASSWORD 'cas'; END IF;
END $$;
SELECT 'CREATE DATABASE cas OWNER cas' WHERE NOT EXISTS (SELECT FROM pg_database WHERE datname = 'cas') \gexec
SQL
PGPASSWORD=cas PGOPTIONS="-c client_min_messages=warning" psql -q -h 127.0.0.1 -U cas -d cas -v ON_ERROR_STOP=1 -f db/schema.sql

dotnet build src/App.vbproj -nologo -v q

mkdir -p run
pkill -f "fastcgi-mono-server4.exe .*/socket=tcp:127.0.0.1:9000" || true
pkill -f "nginx: master process nginx -p .* -c host/nginx.conf" || true
sleep 1
nohup fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 > run/fastcgi.log 2>&1 &
nginx -p "$root/" -c host/nginx.conf
url=http://127.0.0.1:8080/FrontDesk/DoctorsLeave.aspx
for i in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 2; done
echo "Doctors Leave: $url"

if [ "$1" = test ]; then
    dotnet test tests
fi

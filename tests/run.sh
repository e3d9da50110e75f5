#!/usr/bin/env bash
# The test command: builds, loads a new league database, serves the site on port 8090 as
# start.sh does, runs the tests against it, stops the site and exits with the tests' status.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
port=8090
pg_ctlcluster 15 main status >/dev/null || pg_ctlcluster 15 main start
su postgres -c "dropdb --if-exists --force league"
PORT=$port bash "$root/start.sh" &
site=$!
trap 'kill $site; wait $site || true; su postgres -c "dropdb --force league"' EXIT
until curl -s -o /dev/null "http://127.0.0.1:$port/admin_manage.aspx"; do
    kill -0 $site
    sleep 1
done
PGPASSWORD=league psql -q -v ON_ERROR_STOP=1 -h 127.0.0.1 -U league -d league -f "$root/tests/data.sql"
SITE_URL=http://127.0.0.1:$port/ dotnet test "$root/tests"

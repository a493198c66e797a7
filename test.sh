#!/usr/bin/env bash
# Builds the site, starts it on a loopback port (PORT, 8090 by default), runs the tests against it
# and stops what it started.
cd "$(dirname "$0")"
export PORT=${PORT:-8090}
export SITE_URL=http://127.0.0.1:$PORT
./start.sh &
SITE_PID=$!
trap 'kill -TERM $SITE_PID 2>/dev/null; wait $SITE_PID' EXIT
for i in $(seq 120); do
    curl -sf -o /dev/null "$SITE_URL/ModalDialog/Default.aspx" && break
    kill -0 $SITE_PID 2>/dev/null || exit 1
    sleep 1
done
dotnet test tests

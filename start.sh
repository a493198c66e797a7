#!/usr/bin/env bash
# Builds the site and serves src/ on http://127.0.0.1:$PORT/ (8080 by default) through nginx and
# mono-fastcgi-server4. Both stop when this command ends.
set -e
cd "$(dirname "$0")"
PORT=${PORT:-8080}
FCGI_PORT=${FCGI_PORT:-$((PORT + 1000))}
ROOT=$(pwd)/src
dotnet build src/TelerikTreeViewExamplesVBNET.vbproj -nologo -v quiet
TMP=$(mktemp -d)
chmod 755 "$TMP"
sed -e "s|@TMP@|$TMP|g" -e "s|@PORT@|$PORT|g" -e "s|@ROOT@|$ROOT|g" -e "s|@FCGI_PORT@|$FCGI_PORT|g" nginx.conf > "$TMP/nginx.conf"
fastcgi-mono-server4 /applications=/:"$ROOT" /socket=tcp:127.0.0.1:$FCGI_PORT &
MONO_PID=$!
trap 'kill $(cat "$TMP/nginx.pid" 2>/dev/null) $MONO_PID 2>/dev/null; rm -rf "$TMP"' EXIT
nginx -c "$TMP/nginx.conf" -e "$TMP/error.log"
trap 'exit 0' INT TERM
echo "Serving http://127.0.0.1:$PORT/"
wait $MONO_PID

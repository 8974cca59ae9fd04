#!/bin/bash
# Builds the page and serves src/ at http://127.0.0.1:8080/settingwebconfig.aspx until stopped.
set -e
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v quiet
mkdir -p .run
trap 'kill $(jobs -p) 2>/dev/null' EXIT
trap exit INT TERM
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 &
nginx -p "$PWD/" -c host/nginx.conf -g 'daemon off;' &
wait

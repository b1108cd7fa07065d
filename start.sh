#!/usr/bin/env bash
# Builds the site and serves it on 127.0.0.1:8080: the SQL Server stand-in (port 14330) with the
# schema and seed (and any further .sql files named as arguments), fastcgi-mono-server4 (port 9000)
# with stubs/ first on PATH, and nginx. Ctrl-C stops all three.
set -euo pipefail
here=$(cd "$(dirname "$0")" && pwd)
run="$here/.run"
mkdir -p "$run/nginx" /tmp/appQvServicios/correo
dotnet build "$here/src/appQvServicios.vbproj" -nologo -v q
dotnet build "$here/stubs/SqlServer/SqlServer.vbproj" -nologo -v q -o "$run/SqlServer"

pids=()
trap 'trap - EXIT; kill "${pids[@]}" 2>/dev/null; wait; exit' EXIT INT TERM
waitport() {
    for _ in $(seq 120); do
        (echo > "/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
        sleep 0.5
    done
    echo "nothing listens on port $1" >&2; exit 1
}
dotnet "$run/SqlServer/SqlServer.dll" 14330 "$here/src/App_Data/schema.sql" "$here/stubs/SqlServer/seed.sql" "$@" & pids+=($!)
waitport 14330
PATH="$here/stubs:$PATH" fastcgi-mono-server4 /applications=/:"$here/src" /socket=tcp:127.0.0.1:9000 & pids+=($!)
nginx -p "$here/" -c nginx.conf -e stderr & pids+=($!)
waitport 9000
waitport 8080
echo "Servicios QV: http://127.0.0.1:8080/login.aspx"
wait

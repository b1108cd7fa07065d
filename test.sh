#!/usr/bin/env bash
# Builds the site, starts it with start.sh, runs the tests against it, and stops it.
set -uo pipefail
here=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$here/.run"
"$here/start.sh" "$here/tests/seed.sql" > "$here/.run/site.log" 2>&1 &
site=$!
trap 'kill $site 2>/dev/null; wait $site 2>/dev/null' EXIT
until grep -q "login.aspx" "$here/.run/site.log"; do
    kill -0 $site 2>/dev/null || { cat "$here/.run/site.log"; exit 1; }
    sleep 1
done
dotnet test "$here/tests/appQvServicios.Tests.vbproj"

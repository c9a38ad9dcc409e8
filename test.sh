#!/usr/bin/env bash
# Builds and starts the site (./start.sh), then runs the tests against it.
set -e
cd "$(dirname "$0")"
./start.sh &
site=$!
trap 'kill $site' EXIT
until curl -s -o /dev/null http://127.0.0.1:8080/error/recordnotfound.aspx; do
    kill -0 $site
    sleep 1
done
dotnet test tests/Tests.vbproj

#!/usr/bin/env bash
# Installs what is missing, starts MariaDB, builds the site and serves it on
# http://127.0.0.1:8080 (nginx in front of Mono's FastCGI server on 127.0.0.1:9000).
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/setup.sh
dotnet build src/App.vbproj

mkdir -p run
if [ -f run/nginx.pid ]; then nginx -p "$PWD/run/" -c "$PWD/scripts/nginx.conf" -s stop || true; fi
pkill -f "fastcgi-mono-server4.*127.0.0.1:9000" || true
sleep 1
MONO_IOMAP=all setsid nohup fastcgi-mono-server4 --applications=/:"$PWD/src" \
    --socket=tcp:127.0.0.1:9000 >run/fastcgi.log 2>&1 < /dev/null &
nginx -p "$PWD/run/" -c "$PWD/scripts/nginx.conf"

for _ in $(seq 1 60); do
    if curl -sf -o /dev/null "http://127.0.0.1:8080/BloodBank/ErrorForm.aspx?Message=started"; then
        echo "Serving on http://127.0.0.1:8080"
        exit 0
    fi
    sleep 1
done
echo "The site did not answer; see run/fastcgi.log" >&2
exit 1

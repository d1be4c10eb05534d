#!/usr/bin/env bash
# Installs what is missing, builds, and starts nginx + fastcgi-mono-server4 on 127.0.0.1 in the background.
# The first request makes the database (src/App_Data/emr.db) when it is absent. PORT (default 8080) picks the port.
set -euo pipefail
cd "$(dirname "$0")/.."
ROOT="$PWD/src"
PORT="${PORT:-8080}"
need=""
for p in mono-complete mono-fastcgi-server4 nginx-light binutils-mingw-w64-x86-64 curl; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
(cd src && npm install --no-audit --no-fund --silent)
dotnet build src/App.vbproj -nologo -v quiet
mkdir -p run src/XML
bash deploy/stop.sh >/dev/null 2>&1 || true
sed -e "s#ROOT#$ROOT#g" -e "s#PORT#$PORT#g" deploy/nginx.conf > run/nginx.conf
MONO_IOMAP=all nohup fastcgi-mono-server4 /applications=/:"$ROOT" /socket=unix:"$PWD/run/mono.sock" /printlog=false \
    > run/mono.log 2>&1 &
echo $! > run/mono.pid
for _ in $(seq 50); do [ -S run/mono.sock ] && break; sleep 0.2; done
chmod 666 run/mono.sock
nginx -c "$PWD/run/nginx.conf"
# The first request makes the database when it is absent (the sign-in reads the users).
curl -sf -o /dev/null --retry 20 --retry-connrefused --retry-delay 1 "http://127.0.0.1:$PORT/Login.aspx"
echo "http://127.0.0.1:$PORT/EMR/Investigation.aspx?VisitNo=V001&pt_no=P001&DoCode=D001&VisitDate=$(date +%d/%m/%Y)&Type=1"

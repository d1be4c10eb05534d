#!/usr/bin/env bash
# Stops what start.sh started.
cd "$(dirname "$0")/.."
[ -f run/nginx.pid ] && kill "$(cat run/nginx.pid)" 2>/dev/null
[ -f run/mono.pid ] && kill "$(cat run/mono.pid)" 2>/dev/null
rm -f run/mono.sock run/nginx.pid run/mono.pid
true

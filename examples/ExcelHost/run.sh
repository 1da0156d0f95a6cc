#!/usr/bin/env bash
# The start: runs the server stand-in on a port of this machine, signs jdoe in there for a token,
# then lets ExcelHost drive the add-in with that token and the calls in calls.txt (or the file given).
# DATA names another data file for the server stand-in.
set -euo pipefail
cd "$(dirname "$0")/../.."
port=${PORT:-5099}
calls=${1:-examples/ExcelHost/calls.txt}
export MONO_IOMAP=all
mono stubs/CentralPointServer/bin/Debug/net48/CentralPointServer.exe "$port" ${DATA:+"$DATA"} > /dev/null &
server=$!
trap 'kill $server' EXIT
for _ in $(seq 50); do curl -s -o /dev/null "http://127.0.0.1:$port/" && break; sleep 0.2; done
token=$(curl -s -X POST "http://127.0.0.1:$port/api/Auth/AuthenticateWithRememberMe" -H 'Content-Type: application/json' \
  -d '{"CpPath":"DEMO","User":"jdoe","Password":"Plain#2024"}' | grep -o '"AccessKey":"[^"]*"' | cut -d'"' -f4)
{ echo "AuthenticateWithToken jdoe $token 12345 DEMO http://127.0.0.1:$port/"; cat "$calls"; } |
  xvfb-run -a mono examples/ExcelHost/bin/Debug/net48/ExcelHost.exe

#!/usr/bin/env bash
# Builds everything, starts the activation server stand-in on port 8099, runs all tests under Xvfb
# and stops the stand-in again. usage: tests/run.sh
set -euo pipefail
cd "$(dirname "$0")/.."
gcc -shared -fPIC -O2 -o stubs/kernel32/libkernel32.so stubs/kernel32/kernel32.c
dotnet build SollaRex.slnx
mono stubs/ActivationServer/bin/Debug/net48/ActivationServer.exe 8099 >/dev/null &
server=$!
trap 'kill $server 2>/dev/null || true' EXIT
for _ in $(seq 50); do (echo > /dev/tcp/127.0.0.1/8099) 2>/dev/null && break; sleep 0.2; done
MONO_IOMAP=all SystemRoot=/tmp http_proxy=http://127.0.0.1:8099 timeout 1200 xvfb-run -a dotnet test SollaRex.slnx --no-build

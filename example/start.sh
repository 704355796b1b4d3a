#!/usr/bin/env bash
# Starts the example host with the activation server stand-in from stubs/, under Xvfb when there
# is no display. usage: example/start.sh <app-folder> <settings-file-name> start|menu|dblcheck [product-type]
set -u
root=$(cd "$(dirname "$0")/.." && pwd)
port=${ACTIVATION_PORT:-8099}
mono "$root/stubs/ActivationServer/bin/Debug/net48/ActivationServer.exe" "$port" >/dev/null &
server=$!
trap 'kill $server' EXIT
for _ in $(seq 50); do (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null && break; sleep 0.1; done
export SystemRoot=${SystemRoot:-/tmp/sollarex/Windows}
mkdir -p "$SystemRoot"
display=()
[ -z "${DISPLAY:-}" ] && display=(xvfb-run -a)
MONO_IOMAP=all http_proxy=http://127.0.0.1:$port "${display[@]}" mono "$root/example/bin/Debug/net48/Example.exe" "$@"

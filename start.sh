#!/bin/bash
# Starts the wizard against the stand-in trail server (stubs/TrailServer) serving the sample data
# in stubs/trails; MTP devices are the subfolders of $MEDIADEVICES_ROOT (default ./devices).
set -e
root="$(cd "$(dirname "$0")" && pwd)"
bin="$root/001_miteria/src/bin/Debug/net48"
server_exe="$root/stubs/TrailServer/bin/Debug/net48/TrailServer.exe"
bash "$root/.ci/deps"
[ -f "$bin/miteria.exe" ] && [ -f "$server_exe" ] || dotnet build "$root/miteria.sln"
port="${TRAILSERVER_PORT:-8765}"
mono "$server_exe" "$port" "$root/stubs" &
server=$!
trap 'kill $server' EXIT
for i in $(seq 100); do (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && break; sleep 0.2; done
perl -0pi -e "s#(name=\"PingHost\"[^>]*>\s*<value>)[^<]*#\${1}127.0.0.1#; s#(name=\"\w+Server\"[^>]*>\s*<value>)[^<]*#\${1}http://127.0.0.1:$port/#g" "$bin/miteria.exe.config"
export MONO_IOMAP=all MEDIADEVICES_ROOT="${MEDIADEVICES_ROOT:-$PWD/devices}"
if [ -n "$DISPLAY" ]; then mono "$bin/miteria.exe"; else xvfb-run -a mono "$bin/miteria.exe"; fi

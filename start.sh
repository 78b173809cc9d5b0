#!/usr/bin/env bash
# Starts ONE under Mono and Xvfb with the stand-ins from stubs/: the update server on 127.0.0.1
# (reached through http_proxy, as Mono's WebClient honours it) and the browser launcher on PATH.
# The arguments go to the program, e.g. a .qon file to open.
set -e
root="$(cd "$(dirname "$0")" && pwd)"
dotnet build "$root/src/ONE.vbproj" -nologo -v q >/dev/null
python3 "$root/stubs/update-server/update_server.py" --port 8765 & server=$!
trap 'kill $server' EXIT
export MONO_IOMAP=all http_proxy=http://127.0.0.1:8765 PATH="$root/stubs/bin:$PATH"
xvfb-run -a -s "-screen 0 1920x1200x24" mono "$root/src/bin/Debug/ONE.exe" "$@"

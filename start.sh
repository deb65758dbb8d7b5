#!/usr/bin/env bash
# Builds the program and starts it here: under Mono, from its output folder, on $DISPLAY when set,
# else on an Xvfb that it starts. The web stand-in serves stubs/web as its proxy, and stubs/ on
# PATH gives it explorer.exe and iexplore.exe.
set -e
top=$(cd "$(dirname "$0")" && pwd)
dotnet build "$top/src/youtubevideodownloader.vbproj" -nologo -v q
dotnet build "$top/stubs/webserver/webserver.vbproj" -nologo -v q
port=${WEB_PORT:-8089}
mono "$top/stubs/webserver/bin/Debug/net48/webserver.exe" "$top/stubs/web" "$port" &
pids=$!
if [ -z "${DISPLAY:-}" ]; then
  display=99
  while [ -e /tmp/.X11-unix/X$display ]; do display=$((display + 1)); done
  Xvfb :$display -screen 0 1024x768x24 >/dev/null 2>&1 &
  pids="$pids $!"
  export DISPLAY=:$display
  sleep 2
fi
trap 'kill $pids 2>/dev/null' EXIT
cd "$top/src/bin/Debug/net48"
http_proxy=http://127.0.0.1:$port/ PATH="$top/stubs:$PATH" mono youtubevideodownloader.exe

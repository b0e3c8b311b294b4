#!/usr/bin/env bash
# Starts one program with the stand-ins it needs: bash start.sh manager|server|recorder
set -e
cd "$(dirname "$0")"
[ -f out/server/LanlenixTogetherManager.exe ] || bash build.sh
export MONO_IOMAP=all DISPLAY="${DISPLAY:-:99}"
case "$1" in
  manager)
    pgrep -f "WebHost.exe 8088" >/dev/null || (mono out/stubs/WebHost.exe 8088 out/web &)
    export http_proxy=http://127.0.0.1:8088
    cd out/server && exec mono LanlenixTogetherManager.exe ;;
  server)
    cd out/server && exec mono-service -l:LanlenixTogetherServer.lock LanlenixTogetherServer.exe ;;
  recorder)
    mkdir -p "$HOME/dravazo" && ln -sfn dravazo "$HOME/dravazo."
    cd out/recorder && exec mono RecordTool.exe ;;
  *) echo "usage: bash start.sh manager|server|recorder"; exit 2 ;;
esac

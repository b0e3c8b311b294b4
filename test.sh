#!/usr/bin/env bash
# Builds everything and runs the tests of the three programs (under X: set DISPLAY). The tests run in a network
# namespace of their own, where the host's address, on which the manager's file listener opens, is 127.0.0.1.
set -e
cd "$(dirname "$0")"
if [ -z "$TEST_NAMESPACE" ]; then bash build.sh; TEST_NAMESPACE=1 exec unshare -n bash "$0"; fi
ip link set lo up
export MONO_IOMAP=all http_proxy=http://127.0.0.1:8088
pkill -f "mono-service.exe.*LanlenixTogetherServer" || true
# The web stand-in ends with the tests, passed or failed.
mono out/stubs/WebHost.exe 8088 out/web &
trap "kill $!" EXIT
mkdir -p "$HOME/dravazo" && ln -sfn dravazo "$HOME/dravazo."
cd out/server
for tests in Manager.Tests.dll Server.Tests.dll ../recorder/Recorder.Tests.dll; do
  mono xunit.console.exe "$tests" -parallel none -noshadow -notrait Clock=Midnight
done
# The server's old data cleanup runs at midnight only: those tests run on a clock that starts there.
faketime 'today 00:00:00' mono xunit.console.exe Server.Tests.dll -parallel none -noshadow -trait Clock=Midnight

#!/usr/bin/env bash
# bash run.sh test: installs what is missing, builds everything and runs the tests.
# bash run.sh start: builds and starts the program, on $DISPLAY or under Xvfb when it is unset.
# Both map ranking.example to this machine and run the ranking server's stand-in meanwhile.
set -e
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v xauth >/dev/null; then
    apt-get update && DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xauth
fi
dotnet build PrimeBench86.slnx
grep -q ' ranking\.example$' /etc/hosts || echo '127.0.0.1 ranking.example' >> /etc/hosts
mono stubs/RankingServer/bin/Debug/net48/RankingServer.exe &
server=$!
trap 'kill $server' EXIT
until (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null; do kill -0 $server; sleep 0.2; done
if [ "$1" = test ]; then
    xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
        tests/bin/Debug/net48/PrimeBench86.Tests.dll -parallel none
elif [ -n "$DISPLAY" ]; then
    mono src/bin/Debug/net48/PrimeBench86.exe
else
    xvfb-run -a mono src/bin/Debug/net48/PrimeBench86.exe
fi

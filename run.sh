#!/usr/bin/env bash
# bash run.sh test    builds the program, its stand-ins and tests, and runs the tests
# bash run.sh start   builds and starts the program
# Under Mono the stand-in for kernel32's MoveFileExW (stubs/kernel32) is loaded with LD_PRELOAD and
# MONO_IOMAP=all maps the program's backslash paths. Without a display it runs under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
if [ -z "${DISPLAY:-}" ]; then
    exec xvfb-run -a -s "-screen 0 1280x1024x24" bash "$0" "$@"
fi
gcc -shared -fPIC -O2 -o stubs/kernel32/libkernel32.so stubs/kernel32/MoveFileExW.c
export LD_PRELOAD="$PWD/stubs/kernel32/libkernel32.so" MONO_IOMAP=all

case "${1:-}" in
    test)
        # The tests talk to the stats stand-in on a loopback port, with a copy of its data that
        # they may edit.
        dotnet build stubs/StatsApi -v q -nologo
        port=18089
        export STATSAPI_DATA="$(mktemp)" HOCKEYSHIFT_API_URL="http://127.0.0.1:$port"
        cp stubs/StatsApi/data.json "$STATSAPI_DATA"
        mono stubs/StatsApi/bin/Debug/net48/StatsApi.exe "$port" "$STATSAPI_DATA" &
        stub=$!
        trap 'kill $stub 2> /dev/null || true' EXIT
        for _ in $(seq 50); do (echo > "/dev/tcp/127.0.0.1/$port") 2>/dev/null && break; sleep 0.2; done
        kill -0 $stub
        dotnet test tests
        ;;
    start)
        dotnet build src -v q -nologo
        mono src/bin/Debug/net48/HockeyShiftAPI.exe
        ;;
    *)
        echo "usage: bash run.sh test|start" >&2
        exit 2
        ;;
esac

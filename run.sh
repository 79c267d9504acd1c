#!/usr/bin/env bash
# Builds Upload_adi and its stand-ins, then runs the tests (`bash run.sh test`) or starts the
# program under Mono (`bash run.sh start`, on $DISPLAY, or on a new Xvfb display with openbox).
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD

mkdir -p stubs/lib
gcc -shared -fPIC -O2 -Wall -o stubs/lib/libkernel32.so stubs/kernel32/kernel32.c
dotnet build src/Uploadadi.vbproj -nologo -v q

export MONO_IOMAP=all
export LD_PRELOAD="$top/stubs/lib/libkernel32.so"

if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:57
    if [ ! -e /tmp/.X57-lock ]; then
        Xvfb "$DISPLAY" -screen 0 1400x900x24 >/dev/null 2>&1 &
        sleep 1
        openbox >/dev/null 2>&1 &
    fi
fi

case "${1:-start}" in
    test) dotnet test tests/Upload_adi.Tests.vbproj -nologo ;;
    start) cd src/bin/Debug/net48 && mono Upload_adi.exe ;;
    *) echo "usage: bash run.sh [start|test]" >&2; exit 2 ;;
esac

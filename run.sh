#!/usr/bin/env bash
# Builds Upload_adi and its stand-ins, then runs the tests (`bash run.sh test`) or starts the
# program under Mono (`bash run.sh start`, on $DISPLAY, or on a new Xvfb display with openbox).
set -euo pipefail
cd "$(dirname "$0")"
top=$PWD

mkdir -p stubs/lib
gcc -shared -fPIC -O2 -Wall -o stubs/lib/libkernel32.so stubs/kernel32/kernel32.c
gcc -shared -fPIC -O2 -Wall -o stubs/lib/libuser32.so stubs/user32/user32.c -lX11
dotnet build src/Uploadadi.vbproj -nologo -v q
dotnet build stubs/mono-webkit/mono-webkit.csproj -nologo -v q -o stubs/lib
dotnet build stubs/sites/Sites.vbproj -nologo -v q -o stubs/lib

export MONO_IOMAP=all
export LD_PRELOAD="$top/stubs/lib/libkernel32.so"
# Mono finds libuser32.so for "user32" here.
export LD_LIBRARY_PATH="$top/stubs/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
# Mono's WebBrowser control loads the stand-in engine (mono-webkit, found on MONO_PATH), which
# fetches the two sites from the site stand-in.
export MONO_BROWSER_ENGINE=webkit MONO_PATH="$top/stubs/lib"
export WEBKIT_STUB_SITES="https://hrdlog.net=http://127.0.0.1:8790/hrdlog;https://www.eqsl.cc=http://127.0.0.1:8790/eqsl"

if [ -z "${DISPLAY:-}" ]; then
    export DISPLAY=:57
    # Where they already run on :57, the new ones stop at once.
    Xvfb "$DISPLAY" -screen 0 1400x900x24 >/dev/null 2>&1 &
    sleep 1
    openbox >/dev/null 2>&1 &
    sleep 1
fi

case "${1:-start}" in
    test) dotnet test tests/Upload_adi.Tests.vbproj -nologo "${@:2}" ;;
    start)
        # The accounts of the example settings in README.md.
        mono stubs/lib/Sites.exe 8790 "$top/stubs/lib/uploads" hrdlog=AB1CDE:hrdpass \
            eqsl=JA1XYZ:pass1 eqsl=JA2ABC:pass2 eqsl=JA3QRP:pass3 &
        sites=$!
        trap 'kill $sites' EXIT
        cd src/bin/Debug/net48 && mono Upload_adi.exe ;;
    *) echo "usage: bash run.sh [start|test]" >&2; exit 2 ;;
esac

#!/usr/bin/env bash
# Builds the program and the stand-ins in stubs/, then runs it under Mono.
#   bash run.sh start   starts the tray program (with Xvfb and trayer when no display is set)
#   bash run.sh test    builds and runs the tests under Xvfb
set -euo pipefail
cd "$(dirname "$0")"
here=$PWD
mkdir -p stubs/bin
gcc -shared -fPIC -o stubs/bin/libkernel32.so stubs/kernel32.c
gcc -shared -fPIC -o stubs/bin/libuser32.so stubs/user32.c
dotnet build stubs/WScriptShell -nologo -v q -o stubs/bin
# What Mono needs to find the stand-ins: kernel32 is preloaded, user32 and rundll32.exe are looked up.
mono_env=(env MONO_IOMAP=all LD_PRELOAD="$here/stubs/bin/libkernel32.so"
          LD_LIBRARY_PATH="$here/stubs/bin" PATH="$here/stubs:$PATH")

case "${1:-start}" in
test)
    dotnet build tests -nologo -v q
    out=tests/bin/Debug/net48
    cp stubs/bin/WScriptShell.dll "$out/"
    "${mono_env[@]}" xvfb-run -a mono "$out/xunit.console.exe" "$out/WindowsApplication1.Tests.dll" -noshadow
    ;;
start)
    dotnet build src -nologo -v q
    out=src/bin/Debug/net48
    cp stubs/bin/WScriptShell.dll "$out/"
    if [ -z "${DISPLAY:-}" ]; then
        trap 'kill $(jobs -p) 2>/dev/null' EXIT
        Xvfb :99 -screen 0 1024x768x24 &
        export DISPLAY=:99
        sleep 1
        trayer --edge top --align center --widthtype pixel --width 100 --height 24 &
    fi
    cd "$out"
    "${mono_env[@]}" mono WindowsApplication1.exe
    ;;
esac

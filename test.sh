#!/usr/bin/env bash
# Builds every part and runs the tests under Mono with the Windows path stand-in preloaded; the
# tests open the forms, so they run under Xvfb where there is no screen.
set -e
cd "$(dirname "$0")"
dotnet build Rk2BinderInfo.slnx -v q -nologo
gcc -shared -fPIC -O2 -o stubs/winpath/winpath.so stubs/winpath/winpath.c -ldl
screen=
[ -n "$DISPLAY" ] || screen="xvfb-run -a"
$screen env LD_PRELOAD="$PWD/stubs/winpath/winpath.so" dotnet test Rk2BinderInfo.slnx --no-build "$@"

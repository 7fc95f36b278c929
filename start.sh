#!/usr/bin/env bash
# Starts the program under Mono from run/ (a folder git ignores), with the Windows path stand-in
# preloaded, so its C:\ paths land in run/C:/. Builds first; the build is incremental.
# The binder library stand-ins are laid once: its install setting (Raku2Lib.ini, pointing at
# C:\Raku2Link) and the sample link folder.
set -e
cd "$(dirname "$0")"
dotnet build Rk2BinderInfo.slnx -v q -nologo
gcc -shared -fPIC -O2 -o stubs/winpath/winpath.so stubs/winpath/winpath.c -ldl
mkdir -p "run/C:/Program Files (x86)/PFU/Raku2ENT"
cp stubs/Raku2Lib.ini "run/C:/Program Files (x86)/PFU/Raku2ENT/"
[ -d run/C:/Raku2Link ] || cp -r stubs/Raku2Link run/C:/
cd run
LD_PRELOAD="$PWD/../stubs/winpath/winpath.so" exec mono ../src/Rk2BinderInfo/bin/Debug/net48/Rk2BinderInfo.exe

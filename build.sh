#!/usr/bin/env bash
# Builds the program, its stand-ins (stubs/) and the tests into out/.
set -eo pipefail
cd "$(dirname "$0")"
out=$PWD/out
build() { dotnet build "$1" -c Release -nologo -v q -p:OutDir="$out/"; }
build tests/SplicerDataExplorer.Tests/SplicerDataExplorer.Tests.vbproj
build stubs/Splicer/Splicer.vbproj
gcc -shared -fPIC -O2 -o "$out/libFSILib.so" stubs/FSILib/FSILib.c
gcc -shared -fPIC -O2 -o "$out/libptyshim.so" stubs/PtyShim/ptyshim.c -ldl

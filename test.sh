#!/usr/bin/env bash
# Builds the program, its stand-ins (stubs/) and the tests into out/, then runs the tests under Mono and Xvfb.
set -eo pipefail
cd "$(dirname "$0")"
out=$PWD/out
build() { dotnet build "$1" -c Release -nologo -v q -p:OutDir="$out/"; }
build tests/SplicerDataExplorer.Tests/SplicerDataExplorer.Tests.vbproj
build stubs/Splicer/Splicer.vbproj
gcc -shared -fPIC -O2 -o "$out/libFSILib.so" stubs/FSILib/FSILib.c
gcc -shared -fPIC -O2 -o "$out/libptyshim.so" stubs/PtyShim/ptyshim.c -ldl
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
cd "$out"
export MONO_IOMAP=all LD_PRELOAD="$out/libptyshim.so" FSILIB_DIR="$out/test-device"
xvfb-run -a mono "$runner" SplicerDataExplorer.Tests.dll -parallel none -noshadow "$@" | tee "$out/test.log"
status=${PIPESTATUS[0]}
# The plain closing line: N passed, N failed
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$out/test.log" |
    awk '{t+=$1; e+=$2; f+=$3; s+=$4} END {print t-e-f-s " passed, " e+f " failed, " s " skipped"}'
exit "$status"

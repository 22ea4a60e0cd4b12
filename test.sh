#!/usr/bin/env bash
# Builds everything into out/ (build.sh), then runs the tests under Mono and Xvfb.
set -eo pipefail
cd "$(dirname "$0")"
# One run at a time on this machine: runs share out/, the splicer's /dev links and port 21.
exec 9>/tmp/splicerdataexplorer-test.lock
flock 9
bash build.sh 9>&-
out=$PWD/out
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
cd "$out"
export MONO_IOMAP=all LD_PRELOAD="$out/libptyshim.so" FSILIB_DIR="$out/test-device"
set +o pipefail
xvfb-run -a mono --debug "$runner" SplicerDataExplorer.Tests.exe -parallel none -noappdomain "$@" 9>&- | tee "$out/test.log"
status=${PIPESTATUS[0]}
# The plain closing line: N passed, N failed
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$out/test.log" |
    awk '{t+=$1; e+=$2; f+=$3; s+=$4} END {print t-e-f-s " passed, " e+f " failed, " s " skipped"}'
exit "$status"

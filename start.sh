#!/usr/bin/env bash
# Starts SplicerDataExplorer with the stand-ins it needs: the update server (FTP on 127.0.0.1:21,
# updates.example), the splicer on a pseudo-terminal (/dev/ttyUSB9, COM3) and its driver (FSILIB_DIR).
# Extra arguments go to the splicer stand-in, e.g. -model S153A -prog 12345 -boot.
set -e
cd "$(dirname "$0")"
out=$PWD/out
[ -f "$out/SplicerDataExplorer.exe" ] || bash build.sh
export FSILIB_DIR=${FSILIB_DIR:-/tmp/fsilib} UPDATE_DIR=${UPDATE_DIR:-$PWD/update-server}
export MONO_IOMAP=all LD_PRELOAD="$out/libptyshim.so"
mkdir -p "$FSILIB_DIR" "$UPDATE_DIR"
grep -q ' updates.example' /etc/hosts || printf '\n127.0.0.1 updates.example\n' >> /etc/hosts
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -d "$UPDATE_DIR" 2>/dev/null &
ftp=$!
cd "$out"
mono Splicer.exe -usb 9 -com COM3 -o "${SPLICER_IMAGE:-/tmp/splicer-image.bin}" "$@" &
splicer=$!
trap 'kill $ftp $splicer 2>/dev/null' EXIT
sleep 1
if [ -n "$DISPLAY" ]; then mono SplicerDataExplorer.exe; else xvfb-run -a mono SplicerDataExplorer.exe; fi

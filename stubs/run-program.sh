#!/bin/bash
# Starts the program (Bririlor) with the device stand-in on COM1, in a work folder that takes its c:\... files.
# Usage: stubs/run-program.sh [REPLIES_FILE]   (no file: no device on COM1)
# BRIRILOR_DIR is the work folder (default /tmp/bririlor-run); without DISPLAY the program runs under xvfb-run.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
exe=$root/Bririlor/src/bin/Debug/net48/Bririlor.exe
[ -f "$exe" ] || dotnet build -v q "$root/Bririlor/src/Bririlor.vbproj"
replies=${1:+$(realpath "$1")}
export BRIRILOR_DIR=${BRIRILOR_DIR:-/tmp/bririlor-run}
export TALRETOR_COM1=${TALRETOR_COM1:-$BRIRILOR_DIR/com1}
mkdir -p "$BRIRILOR_DIR"
cd "$BRIRILOR_DIR"

if [ -n "$replies" ]; then
	python3 "$root/stubs/serial-device/serial-device.py" "$replies" "$TALRETOR_COM1" > /dev/null &
	device=$!
	trap 'kill $device' EXIT
	for i in $(seq 1 50); do
		[ -e "$TALRETOR_COM1" ] && break
		sleep 0.1
	done
fi

if [ -n "$DISPLAY" ]; then
	mono "$exe"
else
	xvfb-run -a mono "$exe"
fi

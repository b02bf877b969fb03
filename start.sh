#!/bin/bash
# Builds the program and the radio stand-in, joins them by a serial line that socat makes in the
# program's output folder (COM1 at the program's end, RADIO at the radio's), and starts the
# program. The radio and the line stop when the window closes.
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
dotnet build stubs/Radio -nologo -v q
radio="$PWD/stubs/Radio/bin/Debug/net48"
export LD_PRELOAD="$radio/libmodemlines.so"
cd src/bin/Debug/net48
socat pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=RADIO &
started=$!
trap 'kill $started 2> /dev/null' EXIT
while [ ! -e COM1 ] || [ ! -e RADIO ]; do sleep 0.1; done
mono "$radio/Radio.exe" RADIO > /dev/null &
started="$started $!"
mono APTWriter.exe

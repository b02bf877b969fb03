#!/bin/bash
# Builds the program and starts it in its output folder, where it looks for its serial ports.
set -e
cd "$(dirname "$0")"
dotnet build src -nologo -v q
cd src/bin/Debug/net48
exec mono APTWriter.exe

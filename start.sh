#!/usr/bin/env bash
# Builds the program and its stand-ins, starts the server stand-in, then the program.
set -euo pipefail
cd "$(dirname "$0")"
stubs/shell32/build.sh
dotnet build MelsaNor -nologo -v q -clp:ErrorsOnly
python3 stubs/server/server.py 8731 1.0.0 &
trap "kill $!" EXIT
root=$PWD
cd MelsaNor/bin/Debug/net48
MONO_IOMAP=all LD_LIBRARY_PATH="$root/stubs/shell32" mono MelsaNor.exe

#!/usr/bin/env bash
# Builds everything and runs all tests under a virtual display.
set -euo pipefail
cd "$(dirname "$0")"
stubs/shell32/build.sh
dotnet build tests/MelsaNor.Tests -nologo -v q -clp:ErrorsOnly
root=$PWD
cd tests/MelsaNor.Tests/bin/Debug/net48
MONO_IOMAP=all LD_LIBRARY_PATH="$root/stubs/shell32" xvfb-run -a mono xunit.console.exe MelsaNor.Tests.dll -noappdomain

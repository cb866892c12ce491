#!/bin/sh
# Builds the shell stand-in under both library names that Mono looks for.
cd "$(dirname "$0")" && gcc -shared -fPIC -O2 -o libshell32.so shell32.c -lgdiplus && cp libshell32.so libshlwapi.so

#!/usr/bin/env bash
# Builds the program and its stand-ins: the tool's (stubs/tool) and the modem lines' (stubs/ptyioctl.c).
set -e
cd "$(dirname "$0")"
mkdir -p stubs/bin
gcc -shared -fPIC -o stubs/bin/ptyioctl.so stubs/ptyioctl.c -ldl
dotnet build stubs/tool -c Release --nologo -v q
dotnet build src -c Release --nologo -v q

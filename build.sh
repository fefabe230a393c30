#!/usr/bin/env bash
# Builds every part: the native stand-ins (gcc) and the solution (dotnet build).
set -eu
cd "$(dirname "$0")"
# The pty shim that lets Mono open a pseudo-terminal as a serial port (stubs/Rig, see README).
gcc -shared -fPIC -O2 -o stubs/Rig/libptyshim.so stubs/Rig/ptyshim.c -ldl
dotnet build TelteRix.slnx -nologo -v q

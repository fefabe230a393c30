#!/usr/bin/env bash
# Builds every part: the native stand-ins (gcc) and the solution (dotnet build).
set -eu
cd "$(dirname "$0")"
dotnet build TelteRix.slnx -nologo -v q

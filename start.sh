#!/usr/bin/env bash
# Starts the stand-ins (directory, Xvfb when no display is set) and runs PC Profile Manager under Mono.
set -eu
cd "$(dirname "$0")"
. ./stubs/env.sh
dotnet build 008_PCProfileManager/src/PCProfileManager.vbproj -nologo -v q
exec mono 008_PCProfileManager/src/bin/Debug/net48/PCProfileManager.exe "$@"

#!/usr/bin/env bash
# Starts the stand-ins (directory, Xvfb when no display is set) and runs PC Profile Manager under Mono.
set -eu
cd "$(dirname "$0")"
. ./stubs/env.sh
dotnet build PCProfileManager/PCProfileManager.vbproj -nologo -v q
exec mono PCProfileManager/bin/Debug/net48/PCProfileManager.exe "$@"

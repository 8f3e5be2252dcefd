#!/usr/bin/env bash
# Builds every part and runs the tests under Mono on an X display, with the stand-ins started.
set -eu
cd "$(dirname "$0")"
. ./stubs/env.sh
dotnet build tests/PCProfileManager.Tests.vbproj -nologo -v q
out=tests/bin/Debug/net48
set +e
mono "$out/xunit.console.exe" "$out/PCProfileManager.Tests.dll" -noshadow -parallel none "$@" | tee "$out/xunit.log"
rc=${PIPESTATUS[0]}
set -e
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out/xunit.log" | tail -1 |
  awk -F'[:,] *' '{ printf "%d passed, %d failed, %d skipped\n", $2 - $4 - $6 - $8, $4 + $6, $8 }'
exit $rc

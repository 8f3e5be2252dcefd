#!/usr/bin/env bash
# Builds every part and runs the tests under Mono on an X display, with the stand-ins started.
# Each test class runs in a Mono process of its own, as the program runs once per start: what one
# class's jobs leave behind (worker threads, the forms' default instances) cannot reach another.
# Arguments go to the runner for every class, e.g. ./test.sh -method "PCProfileManager.Tests.X.Y".
set -eu
cd "$(dirname "$0")"
# The directory stand-in starts from its seed on every run.
stubs/directory/stop.sh
rm -rf "${PCPM_STATE:-/tmp/pcpm}/slapd"
. ./stubs/env.sh
dotnet build tests/PCProfileManager.Tests.vbproj -nologo -v q
out=tests/bin/Debug/net48
# A native crash ends Mono at once instead of hanging in its crash reporter.
export MONO_DEBUG=no-gdb-backtrace MONO_CRASH_NOFILE=1
rc=0
: > "$out/xunit.log"
for class in $(sed -n 's/^Public Class \([A-Za-z]*Tests\)$/\1/p' tests/*.vb); do
  r=0
  mono "$out/xunit.console.exe" "$out/PCProfileManager.Tests.dll" -noshadow -parallel none \
    -class "PCProfileManager.Tests.$class" "$@" > "$out/class.log" 2>&1 || r=$?
  [ $r -ge 128 ] && echo "Mono ended by signal $((r - 128)) in $class." >> "$out/class.log"
  cat "$out/class.log" | tee -a "$out/xunit.log" | grep -E '\[FAIL\]|Total:|Mono ended' || true
  [ $r -ne 0 ] && rc=1
done
grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$out/xunit.log" |
  awk -F'[:,] *' '{ t += $2; f += $4 + $6; s += $8 } END { printf "%d passed, %d failed, %d skipped\n", t - f - s, f, s }'
exit $rc

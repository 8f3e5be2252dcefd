# Environment for the program, its tests and its stand-ins (sourced by start.sh, test.sh and .ci/run).
export MONO_IOMAP=all
export LANG=en_US.UTF-8
export PCPM_STATE=${PCPM_STATE:-/tmp/pcpm}
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
fi
# Windows programs the code runs are stand-in scripts in stubs/bin: on PATH for Shell and
# Process.Start by name, and linked at the filesystem root, where Mono looks for a program in
# the system folder (sSystemFolder & "\X.exe" is "\X.exe", mapped to "/X.exe").
STUBS_BIN=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)/bin
export PATH="$STUBS_BIN:$PATH"
for f in "$STUBS_BIN"/*; do [ -e "$f" ] && ln -sfn "$f" "/$(basename "$f")"; done
# Active Directory stand-in (slapd on 127.0.0.1:389); sets USERDNSDOMAIN and USERDOMAIN.
. "$STUBS_BIN/../directory/start.sh"

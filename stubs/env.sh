# Environment for the program, its tests and its stand-ins (sourced by start.sh, test.sh and .ci/run).
export MONO_IOMAP=all
export LANG=en_US.UTF-8
export PCPM_STATE=${PCPM_STATE:-/tmp/pcpm}
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:99
  pgrep -f "Xvfb :99" >/dev/null || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
fi

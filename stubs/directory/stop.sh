#!/bin/bash
# Stand-in for Active Directory: stops the slapd that start.sh started and waits until it has gone.
PIDFILE=${PCPM_STATE:-/tmp/pcpm}/slapd/slapd.pid
[ -f "$PIDFILE" ] || exit 0
PID=$(cat "$PIDFILE")
kill "$PID" 2>/dev/null
while kill -0 "$PID" 2>/dev/null && [ -z "$(ps -o stat= -p "$PID" | grep Z)" ]; do sleep 0.1; done
rm -f "$PIDFILE"

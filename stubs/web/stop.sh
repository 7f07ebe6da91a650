#!/bin/bash
# Stops the web stand-in that start.sh started on PORT (default 8080).
PID=${TMPDIR:-/tmp}/web-standin-${1:-8080}/web.pid
[ -f "$PID" ] && kill "$(cat "$PID")" 2>/dev/null
rm -f "$PID"
exit 0

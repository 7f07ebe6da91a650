#!/bin/bash
# Stops the receiver stand-in that start.sh started on FTP_PORT (default 2121).
RUN=${TMPDIR:-/tmp}/receiver-standin-${1:-2121}
for f in "$RUN/ftp.pid" "$RUN/telnet.pid"; do
    [ -f "$f" ] && kill "$(cat "$f")" 2>/dev/null
    rm -f "$f"
done
exit 0

#!/bin/bash
# Stand-in for the satellite receiver (a device that cannot be had here), on 127.0.0.1:
# FTP through Debian's python3-pyftpdlib over ROOT laid out as the receiver's (etc/tuxbox/,
# etc/enigma2/), and telnet through telnet_standin.py, which logs each command line it receives.
# Usage: start.sh ROOT [FTP_PORT=2121] [TELNET_PORT=2323] [TELNET_LOG=<run dir>/telnet.log]
# User and password: $RECEIVER_USER / $RECEIVER_PASSWORD (default root / root).
# Passive ports: $FTP_PASV_RANGE (default 60000-60099). Stop with stop.sh [FTP_PORT].
set -e
ROOT=${1:?usage: start.sh ROOT [FTP_PORT] [TELNET_PORT] [TELNET_LOG]}
FTP_PORT=${2:-2121}
TELNET_PORT=${3:-2323}
RUN=${TMPDIR:-/tmp}/receiver-standin-$FTP_PORT
TELNET_LOG=${4:-$RUN/telnet.log}
USER_=${RECEIVER_USER:-root}
PASS_=${RECEIVER_PASSWORD:-root}
HERE=$(cd "$(dirname "$0")" && pwd)

mkdir -p "$ROOT/etc/tuxbox" "$ROOT/etc/enigma2" "$RUN"
ROOT=$(cd "$ROOT" && pwd)
nohup /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p "$FTP_PORT" -d "$ROOT" -w \
    -u "$USER_" -P "$PASS_" -r "${FTP_PASV_RANGE:-60000-60099}" >"$RUN/ftp.out" 2>&1 &
echo $! >"$RUN/ftp.pid"
nohup /usr/bin/python3 "$HERE/telnet_standin.py" "$TELNET_LOG" "$TELNET_PORT" "$USER_" "$PASS_" \
    >"$RUN/telnet.out" 2>&1 &
echo $! >"$RUN/telnet.pid"

for port in "$FTP_PORT" "$TELNET_PORT"; do
    for _ in $(seq 50); do
        (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && continue 2
        sleep 0.1
    done
    echo "receiver stand-in: nothing listens on 127.0.0.1:$port (see $RUN)" >&2
    exit 1
done
echo "receiver stand-in: ftp 127.0.0.1:$FTP_PORT over $ROOT, telnet 127.0.0.1:$TELNET_PORT logging to $TELNET_LOG"

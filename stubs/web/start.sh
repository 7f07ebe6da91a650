#!/bin/bash
# Stand-in for the update server and the channel service (see server.py), on 127.0.0.1:PORT.
# Point the program at it through its own proxy setting: HKCU\eSettings+ Proxy="True",
# urlProxy="127.0.0.1", portProxy=PORT. Usage: start.sh FOLDER [PORT=8080]; stop with stop.sh [PORT].
set -e
FOLDER=$(cd "${1:?usage: start.sh FOLDER [PORT]}" && pwd)
PORT=${2:-8080}
RUN=${TMPDIR:-/tmp}/web-standin-$PORT
mkdir -p "$RUN"
nohup /usr/bin/python3 "$(cd "$(dirname "$0")" && pwd)/server.py" "$FOLDER" "$PORT" >"$RUN/web.out" 2>&1 &
echo $! >"$RUN/web.pid"
for _ in $(seq 50); do
    (exec 3<>"/dev/tcp/127.0.0.1/$PORT") 2>/dev/null && { echo "web stand-in: 127.0.0.1:$PORT serving $FOLDER"; exit 0; }
    sleep 0.1
done
echo "web stand-in: nothing listens on 127.0.0.1:$PORT (see $RUN/web.out)" >&2
exit 1

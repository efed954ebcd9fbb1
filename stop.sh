#!/usr/bin/env bash
# Ends what start.sh started, and waits until it has gone.
cd "${RUN:-$(dirname "$0")/run}" 2>/dev/null || exit 0
for p in nginx fastcgi sqlserver; do
  [ -f $p.pid ] || continue
  pid=$(cat $p.pid); kill "$pid" 2>/dev/null
  for i in $(seq 100); do kill -0 "$pid" 2>/dev/null || break; sleep 0.1; done
  kill -9 "$pid" 2>/dev/null; rm -f $p.pid
done
exit 0

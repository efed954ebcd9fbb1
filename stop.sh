#!/usr/bin/env bash
# Ends what start.sh started.
cd "${RUN:-$(dirname "$0")/run}" 2>/dev/null || exit 0
for p in nginx fastcgi sqlserver; do
  [ -f $p.pid ] && kill "$(cat $p.pid)" 2>/dev/null; rm -f $p.pid
done
exit 0

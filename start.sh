#!/usr/bin/env bash
# Starts privivan: the SQL Server stand-in (loading db/ into a fresh database), mono-fastcgi-server4 and
# nginx, all on 127.0.0.1, and prints the URL. ./stop.sh ends them.
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD RUN=${RUN:-$PWD/run}
PORT=${PORT:-8080} FASTCGI=${FASTCGI:-9000} SQLPORT=${SQLPORT:-14330}
mkdir -p "$RUN"
REGISTRY="$ROOT/host/registry"
if [ "$SQLPORT" != 14330 ]; then   # the registry names the stand-in's port
  rm -rf "$RUN/registry"; cp -r "$REGISTRY" "$RUN/registry"; REGISTRY="$RUN/registry"
  sed -i "s/127.0.0.1,14330/127.0.0.1,$SQLPORT/" "$REGISTRY/LocalMachine/software/vellaro/vellaro/values.xml"
fi
[ -f web/bin/privivan.Web.dll ] && [ -z "${REBUILD:-}" ] || {
  dotnet build privivan.sln -nologo -v q >/dev/null
  mkdir -p web/bin
  cp -f build/ASP.Web/bin/Debug/*.dll build/privivan.CS/bin/Debug/privivan.CS.dll web/bin/
}
SQLSERVER=stubs/sqlserver/bin/Debug/net10.0/sqlserver.dll
if [ ! -f "$RUN/data/Selvoto.db" ]; then
  dotnet "$SQLSERVER" --data "$RUN/data" --database Selvoto $(for f in db/*.sql; do echo --run-script $f; done)
fi
dotnet "$SQLSERVER" --port $SQLPORT --data "$RUN/data" > "$RUN/sqlserver.log" 2>&1 &
echo $! > "$RUN/sqlserver.pid"
for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$SQLPORT) 2>/dev/null && break; sleep 0.2; done
MONO_REGISTRY_PATH="$REGISTRY" MONO_IOMAP=all PATH="$ROOT/stubs/vbnc:$PATH" \
  fastcgi-mono-server4 --applications=/privivan:"$ROOT/web" --socket=tcp:127.0.0.1:$FASTCGI \
  > "$RUN/fastcgi.log" 2>&1 &
echo $! > "$RUN/fastcgi.pid"
for i in $(seq 100); do (exec 3<>/dev/tcp/127.0.0.1/$FASTCGI) 2>/dev/null && break; sleep 0.2; done
mkdir -p "$RUN/root"; ln -sfn "$ROOT/web" "$RUN/root/privivan"
sed -e "s#@PORT@#$PORT#; s#@FASTCGI@#$FASTCGI#; s#@RUN@#$RUN#g" host/nginx.conf > "$RUN/nginx.conf"
nginx -c "$RUN/nginx.conf" -p "$RUN" -e "$RUN/nginx-error.log"
echo "http://127.0.0.1:$PORT/privivan/"

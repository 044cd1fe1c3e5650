#!/bin/bash
# Stands in for SQL Server: starts/stops the stand-in server.
#   stubs/SqlServer/run.sh start [settings.ini]   build if needed, start in the background, wait for the ready line
#   stubs/SqlServer/run.sh stop
# The port goes to out/sqlserver.port, the process id to out/sqlserver.pid, the log to out/sqlserver.log.
set -e
cd "$(dirname "$0")/../.."
# The Windows user the stand-in checks Windows logins against (start.sh and test.sh set it too).
export NTLM_USER_FILE=${NTLM_USER_FILE:-$PWD/stubs/WindowsUser.txt}
OUT=out; DLL=$OUT/sqlserver/SqlServer.dll; INI=${2:-stubs/SqlServer/sqlserver.ini}
case "$1" in
start)
  if [ -f $OUT/sqlserver.pid ] && kill -0 "$(cat $OUT/sqlserver.pid)" 2>/dev/null; then echo "running on port $(cat $OUT/sqlserver.port)"; exit 0; fi
  if [ ! -f $DLL ] || [ -n "$(find stubs/SqlServer -name '*.vb*' -newer $DLL)" ]; then
    dotnet build -nologo -v:q -clp:ErrorsOnly stubs/SqlServer/SqlServer.vbproj >&2
  fi
  mkdir -p $OUT; rm -f $OUT/sqlserver.port $OUT/sqlserver.log
  nohup dotnet $DLL --settings "$INI" > $OUT/sqlserver.log 2>&1 &
  echo $! > $OUT/sqlserver.pid
  for i in $(seq 1 100); do
    PORT=$(sed -n 's/^SQLSERVER READY 127\.0\.0\.1,\([0-9]*\).*/\1/p' $OUT/sqlserver.log)
    if [ -n "$PORT" ]; then echo $PORT > $OUT/sqlserver.port; echo "SQL Server stand-in on 127.0.0.1,$PORT"; exit 0; fi
    kill -0 "$(cat $OUT/sqlserver.pid)" 2>/dev/null || break
    sleep 0.1
  done
  cat $OUT/sqlserver.log >&2; echo "SQL Server stand-in did not start" >&2; exit 1 ;;
stop)
  if [ -f $OUT/sqlserver.pid ]; then kill "$(cat $OUT/sqlserver.pid)" 2>/dev/null || true; rm -f $OUT/sqlserver.pid $OUT/sqlserver.port; fi ;;
*) echo "usage: $0 start [settings.ini] | stop" >&2; exit 2 ;;
esac

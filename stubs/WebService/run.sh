#!/bin/bash
# Stands in for the SOAP web service WS_DRAVADEX_DEH: starts/stops the stand-in (needs the SQL Server stand-in running).
#   stubs/WebService/run.sh start [settings.ini]   build if needed, start in the background, wait for the ready line
#   stubs/WebService/run.sh stop
# The process id goes to out/webservice.pid, the log to out/webservice.log.
set -e
cd "$(dirname "$0")/../.."
OUT=out; EXE=$OUT/webservice/WebService.exe; INI=${2:-stubs/WebService/webservice.ini}
case "$1" in
start)
  if [ -f $OUT/webservice.pid ] && kill -0 "$(cat $OUT/webservice.pid)" 2>/dev/null; then echo "web service running"; exit 0; fi
  if [ ! -f $EXE ] || [ -n "$(find stubs/WebService -name '*.vb*' -newer $EXE)" ]; then
    dotnet build -nologo -v:q -clp:ErrorsOnly stubs/WebService/WebService.vbproj >&2
  fi
  mkdir -p $OUT; rm -f $OUT/webservice.log
  # Under the program's locale: the unwrapping keys use Chr/Asc, which follow the ANSI code page as the client's do.
  nohup env LANG=fa_IR.CP1256 LC_ALL=fa_IR.CP1256 mono $EXE --settings "$INI" > $OUT/webservice.log 2>&1 &
  echo $! > $OUT/webservice.pid
  for i in $(seq 1 100); do
    if grep -q '^WEBSERVICE READY' $OUT/webservice.log 2>/dev/null; then sed -n 's/^WEBSERVICE READY /Web service stand-in on /p' $OUT/webservice.log; exit 0; fi
    kill -0 "$(cat $OUT/webservice.pid)" 2>/dev/null || break
    sleep 0.1
  done
  cat $OUT/webservice.log >&2; echo "web service stand-in did not start" >&2; exit 1 ;;
stop)
  if [ -f $OUT/webservice.pid ]; then kill "$(cat $OUT/webservice.pid)" 2>/dev/null || true; rm -f $OUT/webservice.pid; fi ;;
*) echo "usage: $0 start [settings.ini] | stop" >&2; exit 2 ;;
esac

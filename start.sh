#!/bin/bash
# Starts the program: the SQL Server stand-in (stubs/SqlServer/run.sh start), then out/bin/Start.exe
# under Mono (settings: out/bin/Start.exe.config, from start/App.config).  Builds first when
# Start.exe is missing.  With no display (as here): xvfb-run -a ./start.sh.  Exit code: the program's.
set -e
cd "$(dirname "$0")"
[ -f out/bin/Start.exe ] || ./build.sh
# Stop the stand-in afterwards only if this script started it.
[ -f out/sqlserver.pid ] && kill -0 "$(cat out/sqlserver.pid)" 2>/dev/null || trap 'stubs/SqlServer/run.sh stop' EXIT
stubs/SqlServer/run.sh start
set +e
MONO_IOMAP=all mono out/bin/Start.exe "$@"
rc=$?
exit $rc

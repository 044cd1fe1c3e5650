#!/bin/bash
# Starts the program: the SQL Server stand-in on 1433 (stubs/SqlServer/run.sh start, local.ini; the web-service
# stand-in too when Start.exe.config sets WebService), then out/bin/Start.exe under Mono (settings:
# out/bin/Start.exe.config, from start/App.config).  Builds first when Start.exe is missing.  With
# no display (as here): xvfb-run -a ./start.sh.  Exit code: the program's.
set -e
cd "$(dirname "$0")"
[ -f out/bin/Start.exe ] || ./build.sh
# Stands-ins this script starts are stopped when it ends.
running() { [ -f out/$1.pid ] && kill -0 "$(cat out/$1.pid)" 2>/dev/null; }
STOP=""
trap 'eval "$STOP"' EXIT
# The Windows user (Integrated Security logins, through gss-ntlmssp; the SQL Server stand-in checks it too).
export NTLM_USER_FILE=$PWD/stubs/WindowsUser.txt
running sqlserver || STOP="stubs/SqlServer/run.sh stop"
stubs/SqlServer/run.sh start stubs/SqlServer/local.ini
if grep -q '<add key="WebService" value="[^"]' out/bin/Start.exe.config; then
  running webservice || STOP="stubs/WebService/run.sh stop; $STOP"
  stubs/WebService/run.sh start
fi
# Windows Explorer's stand-in (stubs/Explorer), which Frm_Update runs.
export PATH="$PWD/stubs/Explorer:$PATH"
set +e
# Under the Persian ANSI code page (1256) the code was written for; .ci/run generates the locale.
MONO_IOMAP=all LANG=fa_IR.CP1256 LC_ALL=fa_IR.CP1256 mono out/bin/Start.exe "$@"
rc=$?
exit $rc

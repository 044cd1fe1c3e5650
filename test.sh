#!/bin/bash
# Builds everything (build.sh), starts the stand-in servers (SQL Server, then the web service on it), runs the Visual Basic tests under Mono
# (xvfb-run for the forms), stops the servers.  Exit code: that of the test run.
set -e
cd "$(dirname "$0")"
./build.sh
dotnet build -nologo -v:q -clp:ErrorsOnly tests/Tests.vbproj
export MONO_IOMAP=all
# The Windows user (Integrated Security logins, through gss-ntlmssp; the SQL Server stand-in checks it too).
export NTLM_USER_FILE=$PWD/stubs/WindowsUser.txt
# Windows Explorer's stand-in (stubs/Explorer), which Frm_Update runs.
export PATH="$PWD/stubs/Explorer:$PATH"
RUNNER=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# The PDF printer (cups-pdf) as the default printer, when CUPS is installed.
if command -v cupsd >/dev/null; then
  running() { lpstat -r 2>/dev/null | grep -qx 'scheduler is running'; }
  running || service cups start >/dev/null
  for i in $(seq 30); do running && break; sleep 0.5; done
  lpstat -v 2>/dev/null | grep -q 'cups-pdf:/' || lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd
  lpadmin -d PDF
fi
stubs/SqlServer/run.sh start
trap 'stubs/SqlServer/run.sh stop' EXIT
stubs/WebService/run.sh start
trap 'stubs/WebService/run.sh stop; stubs/SqlServer/run.sh stop' EXIT
# Mono's file dialogs remember their last folders and files in ~/.mono/mwf_config, and a folder a test has
# since removed hangs the next dialog: a folder in its place keeps them from remembering during the run.
rm -rf ~/.mono/mwf_config; mkdir -p ~/.mono/mwf_config
trap 'stubs/SqlServer/run.sh stop; stubs/WebService/run.sh stop; rmdir ~/.mono/mwf_config' EXIT
set +e
# The tests run under the Persian ANSI code page (1256) the code was written for (.ci/run generates the locale).
xvfb-run -a env LANG=fa_IR.CP1256 LC_ALL=fa_IR.CP1256 mono "$RUNNER" out/tests/Tests.dll -noshadow -parallel none "$@" | tee out/tests.log
rc=${PIPESTATUS[0]}
# The plain closing line: N passed, N failed.
tail -5 out/tests.log | sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/echo "tests: $((\1-\3-\4-\2)) passed, $((\3+\2)) failed, \4 skipped"/p' | sh
exit $rc

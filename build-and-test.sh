#!/usr/bin/env bash
# Builds every project of MiteRio.sln (programs into bin/), brings up the database stand-in,
# and runs all tests under Mono (under Xvfb when there is no display).
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
# A native abort ends Mono at once, without its crash reporter (which can hang there), so that
# the run below is repeated as it says.
export MONO_DEBUG=no-gdb-backtrace
# The screens' fonts (tools/fonts.conf), as start.sh runs the programs.
export FONTCONFIG_FILE="$PWD/tools/fonts.conf"
dotnet build MiteRio.sln -nologo -v:q -clp:ErrorsOnly
bash tools/db.sh reset
bash tools/printer.sh
# The runner runs from a copy whose settings keep an exception of a finalizer from ending the run
# (Mono's Form finalizer can throw on a font already disposed; Mono reads this setting).
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48"
mkdir -p tests/bin/runner
cp "$runner"/* tests/bin/runner/
sed -i 's|<runtime>|<runtime><legacyUnhandledExceptionPolicy enabled="1" />|' tests/bin/runner/xunit.console.exe.config
run=(mono tests/bin/runner/xunit.console.exe tests/bin/MiteRio.Tests.dll -parallel none)
if [ -z "${DISPLAY:-}" ]; then run=(xvfb-run -a "${run[@]}"); fi
# Mono's libgdiplus now and then aborts the whole process natively (a font freed twice while the
# finalizer thread disposes fonts). Such an abort, before the runner's summary, runs the tests once
# more on a fresh database; a test that fails is never run again.
set +e
"${run[@]}" 2>&1 | tee tests/bin/run.log
rc=${PIPESTATUS[0]}
set -e
if [ "$rc" -ge 128 ] && ! grep -q '=== TEST EXECUTION SUMMARY ===' tests/bin/run.log; then
  echo "The test run ended on signal $((rc - 128)) inside Mono; running it once more."
  bash tools/db.sh reset
  bash tools/printer.sh
  "${run[@]}"
  exit $?
fi
exit "$rc"

#!/usr/bin/env bash
# Builds everything, starts MariaDB, runs the xunit tests under Mono inside Xvfb.
# Last line printed: "N passed, N failed, N skipped"; exit code = xunit.console's (0 ok, 1 failures).
set -uo pipefail
cd "$(dirname "$0")/.."
export FONTCONFIG_FILE="${FONTCONFIG_FILE:-$PWD/scripts/fonts.conf}"
export MONO_ENV_OPTIONS="${MONO_ENV_OPTIONS:---debug}" MONO_IOMAP=all

scripts/mariadb-start.sh || exit 2
dotnet build FluxodeCaixa.sln -c Debug -v q -nologo || exit 3

XUNIT_CONSOLE="$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472" -name xunit.console.exe | head -1)"
[ -f "$XUNIT_CONSOLE" ] || { echo "xunit.console.exe not found (restore first)"; exit 4; }
BIN=tests/FluxodeCaixaNET.Tests/bin/Debug/net48
# the runner runs from the tests' folder, so the program's folder (Rel, db, Arq) is that folder, as when it runs alone
cp "$(dirname "$XUNIT_CONSOLE")"/xunit.console.exe* "$(dirname "$XUNIT_CONSOLE")"/xunit.runner.*.dll "$BIN/"
mkdir -p TestResults
LANG=pt_BR.UTF-8 scripts/with-xvfb.sh \
  mono "$BIN/xunit.console.exe" "$BIN/FluxodeCaixaNET.Tests.dll" -noappdomain -xml TestResults/xunit.xml "$@"
rc=$?
if [ -f TestResults/xunit.xml ]; then
  sum() { grep -o "<assembly [^>]*" TestResults/xunit.xml | grep -o " $1=\"[0-9]*\"" | grep -o '[0-9]*' | awk '{s+=$1} END {print s+0}'; }
  echo "$(sum passed) passed, $(( $(sum failed) + $(sum errors) )) failed, $(sum skipped) skipped"
fi
exit $rc

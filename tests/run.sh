#!/usr/bin/env bash
# Builds the program, the web stand-in and the tests, then runs every test under Mono with a
# fresh HOME (so Mono's registry and ApplicationData start empty, as on a new install).
# Needs a display: DISPLAY is used as set, else :99.
set -euo pipefail
cd "$(dirname "$0")/.."
export DOTNET_NOLOGO=1 DOTNET_CLI_TELEMETRY_OPTOUT=1 MONO_IOMAP=all
# stubs/bin/xdg-open stands in for the default browser (it records URLs in ~/xdg-open.log).
export PATH="$PWD/stubs/bin:$PATH"
dotnet build stubs/web/Web.vbproj -c Release -v q -nologo
dotnet build tests/ContactPro.Tests.vbproj -c Release -v q -nologo
export NUGET_PACKAGES="${NUGET_PACKAGES:-$HOME/.nuget/packages}"
TEST_HOME="$(mktemp -d)"
rc=0
HOME="$TEST_HOME" DISPLAY="${DISPLAY:-:99}" \
  dotnet test tests/ContactPro.Tests.vbproj -c Release --no-build --logger "console;verbosity=normal" "$@" || rc=$?
# The web stand-in the tests started (its pid is in web.pid) ends with them.
[ -f "$TEST_HOME/web.pid" ] && kill "$(cat "$TEST_HOME/web.pid")" 2>/dev/null
exit $rc

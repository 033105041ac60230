#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs the tests under Mono with a display.
# Each group below runs in its own process, with a fresh data folder and fresh settings: the groups
# that drive the game-server stand-in leave the program connected to it, and the condition tests
# read event variables that the program's running events also write. The runner is
# copied beside the tests, so that the program's Application.StartupPath holds its support_files
# and themes. Arguments (xunit filters) run one group of just those tests.
# A window manager (openbox) runs on the display, so that a window can be minimised.
# The result is read from the runner's summary: under Mono a WinForms finalizer can still fail
# after it has printed it.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/App.Tests.vbproj -nologo -v q
out=tests/bin/Debug/net48
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/* "$out/"
export MONO_IOMAP=all
run() {
  local log
  log="$(mktemp)"
  XDG_CONFIG_HOME="$(mktemp -d)" XDG_DATA_HOME="$(mktemp -d)" timeout 600 xvfb-run -a -s "-screen 0 1280x1024x24" \
    sh -c 'openbox >/dev/null 2>&1 & exec mono "$@"' - "$out/xunit.console.exe" "$out/App.Tests.dll" -noappdomain -parallel none "$@" 2>&1 | tee "$log" || true
  grep -q "Errors: 0, Failed: 0," "$log"
}
if [ $# -gt 0 ]; then run "$@"; exit; fi
run -noclass GameServerTests -noclass WindowsTests -noclass ConditionTests
run -class ConditionTests
run -class GameServerTests
run -class WindowsTests

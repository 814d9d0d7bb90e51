#!/usr/bin/env bash
# Builds every part that compiles and runs the tests under Mono, in a virtual X display.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build ION.slnx -nologo -v q -clp:ErrorsOnly
runner=$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# The tests write registry values (working folders, settings): they get a registry of their own.
export MONO_REGISTRY_PATH="$(mktemp -d)"
# A test left waiting on a window ends the run after 40 minutes instead of holding CI.
# -noreset: Xvfb otherwise resets when its last client leaves (each xdotool call the tests make),
# and a program opening the display during the reset fails with "Could not open display".
MONO_IOMAP=all timeout 2400 xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" \
  mono "$runner" bin/ION.Tests.dll -noshadow -parallel none -xml bin/test-results.xml "$@"

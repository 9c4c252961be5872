#!/usr/bin/env bash
# Installs what the tests need, builds, and runs the tests under Mono on a display (the one in
# DISPLAY, or an Xvfb of its own) with a window manager, so that forms are activated as on a
# desktop; with a home folder of their own (Mono's registry, which holds the product key, lives
# there) and no parallel runs. Ends with a line "N passed, N failed".
set -euo pipefail
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v Xvfb >/dev/null || ! command -v openbox >/dev/null ||
   ! dpkg -s fonts-ipafont-gothic >/dev/null 2>&1; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb openbox fonts-ipafont-gothic >/dev/null
fi
dotnet build tests/Ekiden.Tests -nologo -v q
if [ -z "${DISPLAY:-}" ]; then
  export DISPLAY=:95
  Xvfb :95 -screen 0 1280x1024x24 >/dev/null 2>&1 &
  sleep 1
fi
openbox >/dev/null 2>&1 &
trap 'kill $(jobs -p) 2>/dev/null' EXIT
sleep 1
runner=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
export HOME=$(mktemp -d) MONO_IOMAP=all
set +e
mono "$runner" tests/Ekiden.Tests/bin/Debug/net48/Ekiden.Tests.dll -parallel none -noshadow "$@" | tee "$HOME/result"
code=${PIPESTATUS[0]}
set -e
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$HOME/result" |
  tail -1 | awk '{print $1-$2-$3-$4 " passed, " $2+$3 " failed"}'
exit "$code"

#!/usr/bin/env bash
# Builds ValleDor, its stand-ins and the tests, then runs the tests under Mono and Xvfb on a fresh
# stand-in (stubs/standin.sh) in a temporary folder.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/stubs/StandIn/StandIn.vbproj" -nologo -v q
dotnet build "$top/tests/ValleDor.Tests/ValleDor.Tests.vbproj" -nologo -v q
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}" -path "*xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" | head -1)
# Lowercase, as the program lowercases the browser's path it reads from the registry.
export VALLEDOR_STANDIN=/tmp/valledor-tests-$$-$RANDOM
source "$top/stubs/standin.sh" --env
cp "$top/stubs/StandIn/bin/Debug/net48/StandIn.exe" "$windir/system32/cmd.exe"
cp "$top/stubs/StandIn/bin/Debug/net48/StandIn.exe" "$SystemDrive/standin/browser.exe"
cd "$top/tests/ValleDor.Tests/bin/Debug/net48"
# A display of its own: Xvfb picks a free number and writes it once it takes clients.
display=$(mktemp)
Xvfb -displayfd 3 -screen 0 1280x800x24 -nolisten tcp 3>"$display" >/dev/null 2>&1 &
trap "kill $! 2>/dev/null; rm -rf $display $VALLEDOR_STANDIN" EXIT
for i in $(seq 300); do [ -s "$display" ] && break; sleep 0.1; done
DISPLAY=:$(cat "$display") mono "$runner" ValleDor.Tests.dll -parallel none -noshadow "$@"

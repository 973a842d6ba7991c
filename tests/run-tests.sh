#!/usr/bin/env bash
# Builds the program and its tests and runs them under Mono in a display from Xvfb, with the
# Modbus device stand-in running and a HOME of their own (Mono keeps the registry there).
# The tests run in the runner's own domain (-noappdomain), so that a program left hanging in a
# domain of a test's own does not keep the runner from its summary; Mono is ended after 15
# minutes, should such a hang keep it from exiting.
set -eu
top=$(cd "$(dirname "$0")/.." && pwd)
cd "$top"
dotnet build tests/PTMApp.Tests.vbproj -nologo -v q -clp:ErrorsOnly
out=tests/bin/Debug/net48
cp "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48/* "$out/"
bash stubs/modbus-device.sh start
trap 'bash stubs/modbus-device.sh stop' EXIT
home=$(mktemp -d)
HOME=$home MONO_IOMAP=all LD_PRELOAD="$top/stubs/ptyioctl.so" PATH="$top/stubs:$PATH" \
    xvfb-run -a -s "-screen 0 1280x1024x24" timeout 900 mono "$out/xunit.console.exe" "$out/PTMApp.Tests.dll" -parallel none -noshadow -noappdomain "$@"

#!/usr/bin/env bash
# Builds the program and its tests, sets up the PDF printer stand-in, and runs the tests under
# Xvfb. Ends with the plain line "Tests: N passed, N failed".
set -u
cd "$(dirname "$0")/.."
bash stubs/printer.sh /tmp/peltero-pdf || exit 1
dotnet build tests/PelteRo.Tests.vbproj -nologo -v q || exit 1
runner=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1400x900x24" \
  mono "$runner" tests/bin/Debug/net48/PelteRo.Tests.dll -parallel none -noshadow | tee /tmp/peltero-xunit.log
rc=${PIPESTATUS[0]}
awk -F'[:,] *' '/Total: /{print "Tests: " $2-$4-$6-$8 " passed, " $4+$6 " failed, " $8 " skipped"}' /tmp/peltero-xunit.log
exit "$rc"

#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual screen, with a
# fresh (empty) registry and home folder and the font alias of stubs/fonts.conf.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Achslastberechnung.Tests.vbproj -nologo -v q -clp:ErrorsOnly
# The runner goes next to the tests, so the program's folder (settings.dat, licence file) is the test folder.
cp "$(dotnet msbuild tests/Achslastberechnung.Tests.vbproj -getProperty:NuGetPackageRoot)"/xunit.runner.console/2.9.3/tools/net48/* tests/bin/Debug/net48/
registry=$(mktemp -d) status=0
trap 'rm -rf "$registry"' EXIT
FONTCONFIG_FILE="$PWD/stubs/fonts.conf" MONO_IOMAP=all MONO_REGISTRY_PATH="$registry" HOME="$registry" \
  xvfb-run -a mono tests/bin/Debug/net48/xunit.console.exe tests/bin/Debug/net48/Achslastberechnung.Tests.dll -noappdomain -parallel none \
  | tee "$registry/out.txt" || status=$?
# closing line from xunit's summary: "N passed, N failed"
sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' "$registry/out.txt" |
  awk '{print $1-$2-$3-$4 " passed, " $2+$3 " failed, " $4 " skipped"}'
exit $status

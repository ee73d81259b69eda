#!/usr/bin/env bash
# Builds the program and its tests, then runs the tests under Mono on a virtual screen, with a
# fresh (empty) registry and the font alias of stubs/fonts.conf.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Achslastberechnung.Tests.vbproj -nologo -v q
runner="$(dotnet msbuild tests/Achslastberechnung.Tests.vbproj -getProperty:NuGetPackageRoot)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
registry=$(mktemp -d)
trap 'rm -rf "$registry"' EXIT
FONTCONFIG_FILE="$PWD/stubs/fonts.conf" MONO_IOMAP=all MONO_REGISTRY_PATH="$registry" \
  xvfb-run -a mono "$runner" tests/bin/Debug/net48/Achslastberechnung.Tests.dll -noappdomain -parallel none

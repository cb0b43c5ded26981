#!/usr/bin/env bash
# Builds the camera stand-in, the program and its tests, then runs the tests under Mono and Xvfb,
# HOME in a fresh folder (Mono keeps GetSetting/SaveSetting in ~/.mono/registry).
set -euo pipefail
cd "$(dirname "$0")/.."
make -C stubs/LorsaRia7
dotnet build tests/FenteNia.Tests.vbproj
HOME=$(mktemp -d) DOTNET_NOLOGO=1 MONO_IOMAP=all LD_LIBRARY_PATH="$PWD/stubs/LorsaRia7" \
    xvfb-run -a dotnet test tests/FenteNia.Tests.vbproj --no-build "$@"

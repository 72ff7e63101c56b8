#!/usr/bin/env bash
# Builds everything and runs all tests under Mono with the stand-ins. DISPLAY must name an X
# server (Xvfb will do).
set -e
cd "$(dirname "$0")/.."
make -C stubs/windows
dotnet build tests/HiddenDeviceManager.Tests.vbproj
export MONO_REGISTRY_PATH=$PWD/stubs/registry LD_LIBRARY_PATH=$PWD/stubs/windows PATH=$PWD/stubs/mmc:$PATH
mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    tests/bin/Debug/net48/HiddenDeviceManager.Tests.dll -parallel none

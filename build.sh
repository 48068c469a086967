#!/bin/sh
# Builds the four viewers, the stand-ins in stubs/ and the tests; "./build.sh test" then runs
# every test under Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build tests/VbTests/VbTests.vbproj
dotnet build tests/CsTests/CsTests.csproj
[ "$1" = test ] || exit 0
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/VbTests/bin/Debug/net48/VbTests.dll tests/CsTests/bin/Debug/net48/CsTests.dll -parallel none -noappdomain

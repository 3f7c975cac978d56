#!/bin/sh
# Builds the program, its stand-ins and the tests, then runs the tests with mono inside Xvfb
# (dotnet test cannot run net48 tests here). HOME is a folder of the tests' own.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build "$top/tests/WavtoVag.Tests.vbproj"
runner=$(dotnet nuget locals global-packages --list | sed 's/^[^:]*: *//')xunit.runner.console/2.9.3/tools/net472/xunit.console.exe
home=$(mktemp -d)
cd "$top/tests/bin/Debug/net48"
HOME="$home" PATH="$top/stubs/launcher:$PATH" xvfb-run -a mono "$runner" WavtoVag.Tests.dll -noshadow -parallel none

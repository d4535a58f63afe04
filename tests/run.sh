#!/bin/sh
# Builds the program and its tests, then runs the tests under Xvfb with MONO_IOMAP=all and a home
# folder of their own (the default theme folder and the saved settings live there).
set -e
cd "$(dirname "$0")/.."
dotnet build -nologo -clp:ErrorsOnly tests/ThemeOrganizer.Tests
cd tests/ThemeOrganizer.Tests/bin/Debug/net48
HOME=$(mktemp -d) MONO_IOMAP=all timeout 1200 xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe ThemeOrganizer.Tests.dll -noshadow -parallel none

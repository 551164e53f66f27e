#!/bin/bash
# Builds every project, then runs all tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
for p in stubs/powershell tests; do dotnet build -nologo -v q "$p"; done
cd tests/bin/Debug/net48
MONO_IOMAP=all temp=/tmp LD_PRELOAD=$PWD/libUser32.so xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow

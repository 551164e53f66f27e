#!/bin/bash
# Builds every project, then runs all tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
for p in stubs/powershell tests; do dotnet build -nologo -v q "$p"; done
cd tests/bin/Debug/net48
MONO_IOMAP=all temp=/tmp LD_PRELOAD=$PWD/libUser32.so xvfb-run -a mono xunit.console.exe Tests.dll -parallel none -noshadow -xml results.xml
sed -n 's/.*<assembly .* passed="\([0-9]*\)" failed="\([0-9]*\)" skipped="\([0-9]*\)".*/\1 passed, \2 failed, \3 skipped/p' results.xml

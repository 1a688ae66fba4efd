#!/bin/sh
# Builds the tests and runs them under Mono and Xvfb, with the logging shutdown stand-in first on PATH.
set -e
cd "$(dirname "$0")/.."
dotnet build tests/GetGeo.Tests.vbproj -nologo -v q
cd tests/bin/Debug/net48
PATH="$OLDPWD/stubs/bin:$PATH" MONO_IOMAP=all xvfb-run -a mono nunit3-console.exe --inprocess --noresult GetGeo.Tests.dll "$@"

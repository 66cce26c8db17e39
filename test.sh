#!/bin/sh
# Builds every part in Suite.slnx and the stand-ins, then runs the tests under mono and Xvfb.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o stubs/bin/shellexec.so stubs/shellexec/shellexec.c -ldl
dotnet build Suite.slnx -v q -nologo
runner=$(ls -d ~/.nuget/packages/nunit.consolerunner/3.16.3/tools)/nunit3-console.exe
MONO_IOMAP=all xvfb-run -a mono "$runner" --noresult tests/SuiteTests/bin/Debug/SuiteTests.dll

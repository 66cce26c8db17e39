#!/bin/sh
# Builds every part in Suite.slnx and the stand-ins, then runs the tests under mono and Xvfb.
set -e
cd "$(dirname "$0")"
gcc -shared -fPIC -O2 -o stubs/bin/shellexec.so stubs/shellexec/shellexec.c -ldl
dotnet build Suite.slnx -v q -nologo
runner=$(ls -d ~/.nuget/packages/nunit.consolerunner/3.16.3/tools)/nunit3-console.exe
# -noreset: Xvfb would otherwise reset when its last client leaves, and a program starting then may find no display.
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24 -noreset" mono "$runner" --noresult tests/SuiteTests/bin/Debug/SuiteTests.dll

#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, then runs every test under Mono (windows on Xvfb).
set -eu
cd "$(dirname "$0")/.."
make -s -C stubs/kernel32
dotnet build tests/BRINENORDMSWincarClient.Tests -nologo -v q
export MONO_IOMAP=all LD_PRELOAD="$PWD/stubs/kernel32/libkernel32.so"
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
out=tests/BRINENORDMSWincarClient.Tests/bin/Debug/net48
set +e
xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" "$out/BRINENORDMSWincarClient.Tests.dll" -noshadow -xml "$out/results.xml" "$@"
rc=$?
set -e
total=$(grep -o 'total="[0-9]*"' "$out/results.xml" | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' "$out/results.xml" | head -1 | tr -dc 0-9)
echo "$((total - failed)) passed, $failed failed"
exit $rc

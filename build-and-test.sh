#!/bin/bash
# Builds the program, the stand-ins and the tests, then runs every test under Xvfb and Mono.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/App.vbproj -nologo -v:q
dotnet build stubs/Service/ServiceHost.vbproj -nologo -v:q
dotnet build stubs/Updater/Updater.vbproj -nologo -v:q
dotnet build tests/Tests.vbproj -nologo -v:q
runner=$(find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472 -name xunit.console.exe | head -1)
export MONO_IOMAP=all
set +e
LANG=tr_TR.UTF-8 xvfb-run -a -s "-screen 0 1024x768x24" mono "$runner" tests/bin/Debug/net48/Tests.dll -noappdomain -parallel none > test-output.txt 2>&1
rc=$?
set -e
grep -v "^\s*at \|^MsgBox: \|^service: " test-output.txt || true
total=$(sed -n 's/.*Tests  Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' test-output.txt)
read -r t e f s <<< "${total:-0 1 0 0}"
echo "$((t - e - f - s)) passed, $((e + f)) failed, $s skipped"
[ "$rc" -eq 0 ] && [ "$t" -gt 0 ] && [ "$((e + f))" -eq 0 ]

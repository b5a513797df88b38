#!/usr/bin/env bash
# Installs what is missing, builds the program and its tests, and runs the tests under Xvfb.
# Arguments go to the xunit runner, e.g. -class Beauty_Parlor.Tests.BoardTests
set -e
source "$(dirname "$0")/setup.sh"
cd "$root"
dotnet build tests/BeautyParlor.Tests/BeautyParlor.Tests.vbproj -v q -nologo
runner=$(find ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48 -name xunit.console.exe)
log=$(mktemp)
set +e
xvfb-run -a -s "-screen 0 1600x1200x24" mono "$runner" \
    tests/BeautyParlor.Tests/bin/Debug/net48/BeautyParlor.Tests.dll -parallel none -noshadow "$@" | tee "$log"
status=${PIPESTATUS[0]}
summary=$(grep -a "Total:" "$log" | tail -n 1)
rm -f "$log"
total=$(echo "$summary" | sed -n 's/.*Total: \([0-9]*\).*/\1/p')
failed=$(echo "$summary" | sed -n 's/.*Failed: \([0-9]*\).*/\1/p')
errors=$(echo "$summary" | sed -n 's/.*Errors: \([0-9]*\).*/\1/p')
skipped=$(echo "$summary" | sed -n 's/.*Skipped: \([0-9]*\).*/\1/p')
if [ -z "$total" ] || [ "$total" = 0 ]; then echo "no test ran"; exit 1; fi
echo "$((total - failed - errors - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
exit $status

#!/usr/bin/env bash
# Builds every program, stand-in and test project, then runs all tests with Mono under Xvfb.
set -uo pipefail
cd "$(dirname "$0")"
dotnet build All.slnx -nologo -v q -clp:ErrorsOnly || exit 1
export MONO_IOMAP=all
status=0 passed=0 failed=0
for dll in tests/*/bin/Debug/*.Tests.dll; do
    out=$(xvfb-run -a mono "$(dirname "$dll")/xunit.console.exe" "$dll" -noshadow 2>&1) || status=1
    echo "$out"
    summary=$(echo "$out" | grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' | tail -1)
    [ -n "$summary" ] || { status=1; continue; }
    read -r total errors fails <<<"$(echo "$summary" | grep -o '[0-9]\+' | tr '\n' ' ')"
    passed=$((passed + total - errors - fails)); failed=$((failed + errors + fails))
done
echo "$passed passed, $failed failed"
exit $status

#!/usr/bin/env bash
# Builds every program, stand-in and test project, then runs all tests with Mono under Xvfb.
set -uo pipefail
cd "$(dirname "$0")"
dotnet build All.slnx -nologo -v q -clp:ErrorsOnly || exit 1
export MONO_IOMAP=all
# One X server for the whole run, on a display number that it picks itself.
displayfile=$(mktemp)
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp -noreset 3>"$displayfile" 2>/dev/null &
xvfb=$!
trap 'kill $xvfb 2>/dev/null; rm -f "$displayfile"' EXIT
for _ in $(seq 50); do [ -s "$displayfile" ] && break; sleep 0.1; done
export DISPLAY=":$(head -1 "$displayfile")"
status=0 passed=0 failed=0
for dll in tests/*/bin/Debug/*.Tests.dll; do
    out=$(mono "$(dirname "$dll")/xunit.console.exe" "$dll" -noshadow 2>&1) || status=1
    echo "$out"
    summary=$(echo "$out" | grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*' | tail -1)
    [ -n "$summary" ] || { status=1; continue; }
    read -r total errors fails <<<"$(echo "$summary" | grep -o '[0-9]\+' | tr '\n' ' ')"
    passed=$((passed + total - errors - fails)); failed=$((failed + errors + fails))
done
echo "$passed passed, $failed failed"
exit $status

#!/bin/bash
# Builds both programs, the stand-ins and the tests, then runs every test under Mono on an Xvfb display
# against the project's own MariaDB (scripts/db.sh). Exits non-zero when a build or a test fails.
set -e
ROOT="$(cd "$(dirname "$0")" && pwd)"
cd "$ROOT"
for p in 001_lannero/src/lannero.vbproj 002_miroZa/src/miroZa.vbproj; do
    dotnet build "$p" -nologo -v:q -c Debug
done
TESTS=()
for t in 001_lannero/tests/lannero.Tests.vbproj 002_miroZa/tests/miroZa.Tests.vbproj; do
    if ls "$(dirname "$t")"/*.vb >/dev/null 2>&1; then
        dotnet build "$t" -nologo -v:q -c Debug
        TESTS+=("$(dirname "$t")/bin/Debug/net48/$(basename "$t" .vbproj).dll")
    fi
done
if [ ${#TESTS[@]} -eq 0 ]; then echo "no test projects yet"; exit 0; fi
source scripts/db.sh
if [ -z "$DISPLAY" ]; then
    Xvfb :97 -screen 0 1600x1200x24 >/dev/null 2>&1 &
    XPID=$!
    trap 'kill $XPID 2>/dev/null' EXIT
    export DISPLAY=:97
    for i in $(seq 60); do [ -S /tmp/.X11-unix/X97 ] && break; sleep 1; done
fi
export MONO_IOMAP=all
RUNNER="$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)"
PASSED=0; FAILED=0; STATUS=0
for dll in "${TESTS[@]}"; do
    xml="$ROOT/.run/$(basename "$dll" .dll).xml"
    cp settings/* "$(dirname "$dll")/"
    (cd "$(dirname "$dll")" && timeout 1800 mono "$RUNNER" "$(basename "$dll")" -parallel none -noappdomain -xml "$xml") || STATUS=1
    PASSED=$((PASSED + $(grep -o 'passed="[0-9]*"' "$xml" | head -1 | tr -dc 0-9)))
    FAILED=$((FAILED + $(grep -o 'failed="[0-9]*"' "$xml" | head -1 | tr -dc 0-9)))
done
echo "$PASSED passed, $FAILED failed"
exit $STATUS

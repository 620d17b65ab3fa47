#!/usr/bin/env bash
# Builds both programs and the tests into out/, then runs the tests under Mono and a virtual display.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build tests/Tests.vbproj -nologo -v q || exit 1
log=$(mktemp)
MONO_IOMAP=all LD_PRELOAD="$PWD/out/libptyshim.so" xvfb-run -a mono out/xunit.console.exe out/Tests.dll -noappdomain -parallel none 2>&1 | tee "$log"
rc=${PIPESTATUS[0]}
total=$(grep -oP 'Total: \K[0-9]+' "$log" | tail -1); failed=$(grep -oP 'Failed: \K[0-9]+' "$log" | tail -1)
errors=$(grep -oP 'Errors: \K[0-9]+' "$log" | tail -1); skipped=$(grep -oP 'Skipped: \K[0-9]+' "$log" | tail -1)
total=${total:-0}; failed=${failed:-0}; errors=${errors:-0}; skipped=${skipped:-0}
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$total" -gt 0 ] || rc=1
exit $rc

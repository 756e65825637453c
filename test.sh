#!/usr/bin/env bash
# Builds every part into bin/ (the install folder) and the tests into tests/bin, then runs the
# tests under Mono and Xvfb against the MariaDB that setup.sh started. Ends with "N passed, N failed".
set -uo pipefail
cd "$(dirname "$0")"
dotnet build CertMgmt.slnx -nologo -clp:ErrorsOnly || exit 1
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
cp "$packages/xunit.runner.console/2.9.3/tools/net472/"* tests/bin/
export MONO_IOMAP=all
out=$(mktemp)
xvfb-run -a mono tests/bin/xunit.console.exe tests/bin/CertMgmt.Tests.dll -noappdomain -parallel none "$@" 2>&1 | tee "$out"
read -r total errors failed skipped < <(sed -nE 's/.*Total: ([0-9]+), Errors: ([0-9]+), Failed: ([0-9]+), Skipped: ([0-9]+).*/\1 \2 \3 \4/p' "$out" | tail -1)
rm -f "$out"
echo "$(( ${total:-0} - ${failed:-0} - ${errors:-0} - ${skipped:-0} )) passed, $(( ${failed:-0} + ${errors:-0} )) failed"
[ -n "${total:-}" ] && [ "$failed" = 0 ] && [ "$errors" = 0 ] && [ "$total" -gt 0 ]

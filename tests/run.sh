#!/usr/bin/env bash
# Builds the client, the stand-ins and the tests, then runs the tests with Mono under Xvfb.
# The tests start the stand-ins themselves (the AFTN gateway binds 127.0.0.1:25: run as root).
cd "$(dirname "$0")/.."
bash stubs/setup-tls.sh || { echo "0 passed, 1 failed"; exit 1; }
dotnet build tests/FPLMClient.Tests.vbproj -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
xvfb-run -a mono "$runner" tests/bin/Debug/net48/FPLMClient.Tests.dll -noshadow 2>&1 | tee "$log"
summary=$(grep -o "Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*" "$log" | tail -1)
read -r total errors failed skipped <<< "$(echo "$summary" | tr -dc '0-9 ' | tr -s ' ')"
total=${total:-0}; errors=${errors:-1}; failed=${failed:-0}; skipped=${skipped:-0}
echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed"
[ -n "$summary" ] && [ "$((errors + failed))" -eq 0 ]

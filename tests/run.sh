#!/usr/bin/env bash
# Builds the client, the stand-ins and the tests, then runs each test in its own Mono process
# under Xvfb (one program per process, as the program runs). The tests start the stand-ins
# themselves (the AFTN gateway binds 127.0.0.1:25: run as root).
cd "$(dirname "$0")/.."
bash stubs/setup-tls.sh || { echo "0 passed, 1 failed"; exit 1; }
dotnet build tests/FPLMClient.Tests.vbproj -nologo -v q || { echo "0 passed, 1 failed"; exit 1; }
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
tests=$(awk '/^Public Class /{c=$3} /<Fact>/{f=1; next}
  f && /Public Sub/ {match($0, /Sub [A-Za-z0-9_]+/); print "FPLMClient.Tests." c "." substr($0, RSTART + 4, RLENGTH - 4); f=0}' tests/*.vb)
passed=0; failed=0; log=$(mktemp)
for t in $tests; do
  for try in 1 2; do
    timeout 300 xvfb-run -a mono "$runner" tests/bin/Debug/net48/FPLMClient.Tests.dll -noshadow -method "$t" > "$log" 2>&1
    # Once more only where Mono itself crashed (libgdiplus/fontconfig), never on a failed assertion.
    grep -q "Native Crash Reporting" "$log" || break
  done
  if grep -q "Total: 1, Errors: 0, Failed: 0, Skipped: 0" "$log"; then
    passed=$((passed + 1)); echo "PASS $t"
  else
    failed=$((failed + 1)); echo "FAIL $t"; grep -v "^AFTN:\|^FPLM:" "$log" | head -40
  fi
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]

#!/bin/bash
# Baut beide Programme und die Tests und führt die Tests unter mono und Xvfb aus.
# Setzt voraus, dass stubs/host.sh gelaufen ist (Firebird auf localhost:3050, SYSDBA/masterkey).
cd "$(dirname "$0")/.." || exit 1
dotnet build || exit 1
runner="$HOME/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
# Eigenes HOME: Monos Registry der Tests bleibt vom Nutzer getrennt.
HOME=$(mktemp -d) MONO_IOMAP=all timeout 1800 xvfb-run -a mono "$runner" tests/bin/Debug/net48/FotoVerwalter.Tests.dll -noshadow 2>&1 | tee "$log"
summe=$(grep -E "Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+" "$log" | tail -1)
rm -f "$log"
total=$(sed -E 's/.*Total: ([0-9]+).*/\1/' <<<"$summe")
errors=$(sed -E 's/.*Errors: ([0-9]+).*/\1/' <<<"$summe")
failed=$(sed -E 's/.*Failed: ([0-9]+).*/\1/' <<<"$summe")
skipped=$(sed -E 's/.*Skipped: ([0-9]+).*/\1/' <<<"$summe")
if [ -z "$summe" ]; then total=0; errors=1; failed=1; skipped=0; fi
echo "$((total - failed - skipped)) passed, $((failed + errors)) failed"
[ "$failed" = 0 ] && [ "$errors" = 0 ]

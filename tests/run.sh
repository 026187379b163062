#!/usr/bin/env bash
# Builds everything, the sample data, and runs the xunit tests under Mono and Xvfb.
# Prints "N passed, N failed" alone on the last line.
set -uo pipefail
root=$(cd "$(dirname "$0")/.." && pwd)
cd "$root"
dotnet build QuabeNor.slnx -c Debug -nologo -v q -clp:ErrorsOnly || exit 1
python3 QuabeNor/data/build.py > /dev/null || exit 1
sh stubs/Printer/setup.sh || exit 1
bin="$root/tests/QuabeNor.Tests/bin/Debug/net48"
export MONO_IOMAP=all
export MONO_REGISTRY_PATH=$(mktemp -d)
out=$(mktemp)
runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe)
# The result is read from the runner's summary: at exit Mono may still run finalizers of forms after it.
timeout 1800 xvfb-run -a mono "$runner" "$bin/QuabeNor.Tests.dll" -noshadow -noappdomain -parallel none | tee "$out"
total=$(grep -oE "Total: [0-9]+" "$out" | tail -1 | grep -oE "[0-9]+")
failed=$(grep -oE "Failed: [0-9]+" "$out" | tail -1 | grep -oE "[0-9]+")
errors=$(grep -oE "Errors: [0-9]+" "$out" | tail -1 | grep -oE "[0-9]+")
skipped=$(grep -oE "Skipped: [0-9]+" "$out" | tail -1 | grep -oE "[0-9]+")
total=${total:-0}; failed=$(( ${failed:-0} + ${errors:-0} )); skipped=${skipped:-0}
echo "$(( total - failed - skipped )) passed, $failed failed"
[ "$failed" -eq 0 ] && [ "$total" -gt 0 ] && grep -q "TEST EXECUTION SUMMARY" "$out"

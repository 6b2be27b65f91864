#!/usr/bin/env bash
# Builds the whole solution and runs every test under Mono (with Xvfb for the WinForms tests).
set -uo pipefail
cd "$(dirname "$0")"
dotnet build PlantControlSystem.slnx -nologo -v q -clp:"NoSummary;ErrorsOnly" || exit 1
export MONO_IOMAP=all
RUNNER="$(ls -d "${NUGET_PACKAGES:-$HOME/.nuget/packages}"/xunit.runner.console/2.9.3/tools/net48*/ | sort | head -1)xunit.console.exe"
LOG="$(mktemp)"
xvfb-run -a mono "$RUNNER" tests/PlantControlSystem.Tests/bin/Debug/PlantControlSystem.Tests.dll -noshadow -parallel none "$@" 2>&1 | tee "$LOG"
RC=${PIPESTATUS[0]}
# Plain closing line: "N passed, N failed".
awk '/Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+/ {
  gsub(",", ""); for (i = 1; i <= NF; i++) { if ($i == "Total:") t = $(i+1); if ($i == "Errors:") e = $(i+1); if ($i == "Failed:") f = $(i+1); if ($i == "Skipped:") s = $(i+1) }
  printf "%d passed, %d failed, %d skipped\n", t - f - s, f + e, s }' "$LOG"
rm -f "$LOG"
exit $RC

#!/bin/bash
# The test command: installs what is missing, starts Xvfb (with a window manager and a tray) and
# MariaDB, builds, runs the xunit tests under Mono, and ends with "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
. stubs/env.sh
dpkg -s $PACKAGES >/dev/null 2>&1 || install_packages >&2
start_display
start_db
dotnet build tests -nologo -v q
RUNNER=${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
export HOME=$(mktemp -d)
set +e
timeout 600 mono "$RUNNER" tests/bin/Debug/net48/CopieDBNew.Tests.dll -parallel none -noappdomain | tee "$HOME/out.txt"
summary=$(grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' "$HOME/out.txt" | tr -dc '0-9,')
IFS=, read -r total errors failed skipped <<<"$summary"
echo "$((${total:-0} - ${errors:-0} - ${failed:-0} - ${skipped:-0})) passed, $((${errors:-0} + ${failed:-0})) failed"
# Mono's Windows Forms can crash the runner at its exit, after the summary: the summary decides.
[ "${total:-0}" -gt 0 ] && [ "$((${errors:-0} + ${failed:-0}))" -eq 0 ]

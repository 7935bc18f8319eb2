#!/usr/bin/env bash
# Installs what the tests need when it is missing (Mono, Xvfb, PostgreSQL), starts the database
# stand-in, builds the program and the tests and runs them under Xvfb, one at a time.
set -euo pipefail
cd "$(dirname "$0")/.."
need=""
command -v mono >/dev/null || need="$need mono-devel"
command -v xvfb-run >/dev/null || need="$need xvfb"
command -v xauth >/dev/null || need="$need xauth"
if [ -n "$need" ]; then
    apt-get update >/dev/null
    DEBIAN_FRONTEND=noninteractive apt-get install -y $need >/dev/null
fi
sh stubs/db/start.sh
dotnet build tests/alrilor.Tests.vbproj -c Release -nologo -v q -clp:ErrorsOnly
runner="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')"
runner="$runner/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
log=$(mktemp)
status=0
LANG=it_IT.UTF-8 MONO_IOMAP=all xvfb-run -a mono "$runner" tests/bin/Release/net48/alrilor.Tests.exe \
    -parallel none -noshadow 2>&1 | tee "$log" || status=$?
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "$log" |
    { read -r total errors failed skipped && echo "$((total - errors - failed - skipped)) passed, $((errors + failed)) failed, $skipped skipped"; }
rm -f "$log"
exit $status

#!/bin/bash
# Installs what is missing (mono, xvfb), builds both parts and the tests, and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y mono-complete xvfb xauth
fi
dotnet build tests/Tests.vbproj -nologo -v q
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a mono xunit.console.exe Tests.dll -parallel none | tee /tmp/lorbenor-tests.txt
# The closing line in the plain form: N passed, N failed.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\).*/\1 \2 \3/p' /tmp/lorbenor-tests.txt |
    while read -r total errors failed; do echo "$((total - errors - failed)) passed, $((errors + failed)) failed"; done

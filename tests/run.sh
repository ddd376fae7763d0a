#!/usr/bin/env bash
# Builds GarlaRen, its host stand-in and the tests, and runs the tests under Xvfb and Mono on the
# PostgreSQL database garlaren_test. Installs mono-complete, xvfb and postgresql where missing.
set -euo pipefail
cd "$(dirname "$0")/.."
missing=""
command -v mono >/dev/null || missing="$missing mono-complete"
command -v xvfb-run >/dev/null || missing="$missing xvfb"
command -v pg_ctlcluster >/dev/null || missing="$missing postgresql"
if [ -n "$missing" ]; then
    apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $missing >/dev/null
fi
bash stubs/db-setup.sh garlaren_test >/dev/null
dotnet build -v q -nologo -clp:ErrorsOnly tests/GarlaRen.Tests.vbproj
runner=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472" -name xunit.console.exe)
set +e
xvfb-run -a mono "$runner" tests/bin/Debug/net48/GarlaRen.Tests.dll -noshadow -parallel none | tee /tmp/garlaren-tests.log
rc=${PIPESTATUS[0]}
set -e
# The summary as "N passed, N failed".
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' /tmp/garlaren-tests.log |
    awk '{ t+=$1; e+=$2; f+=$3; s+=$4 } END { print t-e-f-s " passed, " e+f " failed, " s " skipped" }'
exit $rc

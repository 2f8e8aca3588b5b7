#!/usr/bin/env bash
# Builds the site and the tests, starts the program on a freshly loaded database and runs the tests.
set -euo pipefail
cd "$(dirname "$0")"
export SITE_URL="http://127.0.0.1:${PORT:-8080}/"
export DB_CONEXION="Host=127.0.0.1;Database=${DB_NAME:-cobranza};Username=cobranza;Password=cobranza"
RESET_DB=1 BUILD=1 ./start.sh
dotnet build tests/Tests.vbproj -nologo -v q
RUNNER=$(find "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net462" -name xunit.console.exe | head -1)
set +e
mono "$RUNNER" tests/out/Tests.dll -parallel none | tee tests/out/xunit.log
rc=${PIPESTATUS[0]}
set -e
# The plain closing line: N passed, N failed.
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' tests/out/xunit.log \
  | awk '{printf "%d passed, %d failed, %d skipped\n", $1-$2-$3-$4, $2+$3, $4}'
exit $rc

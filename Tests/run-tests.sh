#!/bin/bash
# Compila tutto (stand-in Jet compreso) ed esegue i test xunit sotto Mono e Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
ROOT="$PWD"

bash stubs/JetOdbc/build.sh
dotnet build LeggiTarsu.sln -nologo -v q

export MONO_IOMAP=all LANG=it_IT.UTF-8 ODBCSYSINI="$ROOT/stubs/JetOdbc/bin"
cd Tests/bin/Debug/net48
set +e
xvfb-run -a mono xunit.console.exe Tarsu.Tests.dll -noappdomain -parallel none | tee /tmp/xunit-out.txt
rc=${PIPESTATUS[0]}
set -e
awk -F'[:,]' '/Total:/ {printf "%d passed, %d failed, %d skipped\n", $2-$4-$6-$8, $4+$6, $8}' /tmp/xunit-out.txt | tail -1
exit $rc

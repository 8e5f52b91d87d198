#!/bin/bash
# Builds every part, the stand-ins and the tests, starts what the tests need (MariaDB and the
# transfer server stand-in, Xvfb) and runs the tests under Mono. Arguments go to xunit.console.
# -noappdomain: Mono does not unload a test domain whose UI thread is still in its message loop.
set -e
cd "$(dirname "$0")"
make -s -C stubs/native
dotnet build ALRAZO.slnx -nologo -v q -clp:ErrorsOnly
. stubs/env.sh
stubs/TransServer/start.sh --fresh
RUNNER="$(dotnet nuget locals global-packages -l | sed 's/^[^:]*: *//')/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
set +e
mono "$RUNNER" tests/ALRAZO.Tests/bin/Debug/ALRAZO.Tests.dll -noshadow -noappdomain -parallel none "$@" | tee "${TMPDIR:-/tmp}/alrazo-tests.log"
rc=${PIPESTATUS[0]}
sed -n 's/.*Total: \([0-9]*\), Errors: \([0-9]*\), Failed: \([0-9]*\), Skipped: \([0-9]*\).*/\1 \2 \3 \4/p' "${TMPDIR:-/tmp}/alrazo-tests.log" | tail -1 |
  while read t e f s; do echo "$((t - f - s)) passed, $((f + e)) failed, $s skipped"; done
exit $rc

#!/usr/bin/env bash
# Builds every project that compiles today, components before the program, then the tests.
# A project not listed here is "not yet built" (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
CONFIG="${CONFIG:-Release}"
PROJECTS=(
  001_AddressMiner/src/AddressMiner.vbproj
  002_PRILALIX/src/PRILALIX.vbproj
  008_jobWiz/src/jobWiz.vbproj
  011_belrorix/src/belrorix.vbproj
  tests/AddressMiner.Tests/AddressMiner.Tests.vbproj
  tests/PRILALIX.Tests/PRILALIX.Tests.vbproj
  tests/jobWiz.Tests/jobWiz.Tests.vbproj
  tests/belrorix.Tests/belrorix.Tests.vbproj
)
for p in "${PROJECTS[@]}"; do
  echo "== build $p"
  dotnet build "$p" -c "$CONFIG" -nologo -v q -clp:ErrorsOnly
done

#!/usr/bin/env bash
# Builds every project that compiles today, components before the program, then the tests.
# A project not listed here is "not yet built" (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
CONFIG="${CONFIG:-Release}"
PROJECTS=(
  tests/AddressMiner.Tests/AddressMiner.Tests.vbproj
)
for p in "${PROJECTS[@]}"; do
  echo "== build $p"
  dotnet build "$p" -c "$CONFIG" -nologo -v q -clp:ErrorsOnly
done

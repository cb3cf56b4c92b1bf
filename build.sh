#!/usr/bin/env bash
# Builds every project that compiles today, components before the program, then the tests.
# A project not listed here is "not yet built" (see README.md).
set -euo pipefail
cd "$(dirname "$0")"
CONFIG="${CONFIG:-Release}"
PROJECTS=(
  004_LCPUS2017QSLib/src/LCPUS2017QSLib.csproj
  005_USPS4CBWLib/src/USPS4CBWLib.csproj
  007_LCPUS2017QVLib/src/LCPUS2017QVLib.csproj
  012_AxLCPUS2017QSLib/src/AxLCPUS2017QSLib.csproj
  013_AxLCPUS2017QVLib/src/AxLCPUS2017QVLib.csproj
  014_QRC/src/QRC.vbproj
  010_lormeza/src/lormeza.vbproj
  001_AddressMiner/src/AddressMiner.vbproj
  002_PRILALIX/src/PRILALIX.vbproj
  008_jobWiz/src/jobWiz.vbproj
  011_belrorix/src/belrorix.vbproj
  009_jobWizUS/src/jobWizUS.vbproj
  006_iAddress/src/iAddress.vbproj
  stubs/WebServices/WebServices.vbproj
  003_Update/src/App.vbproj
  tests/Stubs.Tests/Stubs.Tests.vbproj
  tests/Engines.Tests/Engines.Tests.vbproj
  tests/QRC.Tests/QRC.Tests.vbproj
  tests/AddressMiner.Tests/AddressMiner.Tests.vbproj
  tests/PRILALIX.Tests/PRILALIX.Tests.vbproj
  tests/belrorix.Tests/belrorix.Tests.vbproj
  tests/jobWiz.Tests/jobWiz.Tests.vbproj
  tests/Update.Tests/Update.Tests.vbproj
  tests/lormeza.Tests/lormeza.Tests.vbproj
  tests/jobWizUS.Tests/jobWizUS.Tests.vbproj
  tests/WebServices.Tests/WebServices.Tests.vbproj
  tests/iAddress.Tests/iAddress.Tests.vbproj
  tests/iAddress.Menus.Tests/iAddress.Menus.Tests.vbproj
  tests/iAddress.Automation.Tests/iAddress.Automation.Tests.vbproj
)
for p in "${PROJECTS[@]}"; do
  echo "== build $p"
  dotnet build "$p" -c "$CONFIG" -nologo -v q -clp:ErrorsOnly
done

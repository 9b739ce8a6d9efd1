#!/bin/bash
# Installs what is missing, builds everything and runs all tests under Mono and Xvfb.
set -e
cd "$(dirname "$0")"
bash .ci/deps
dotnet build miteria.sln
packages="$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')"
runner="$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a mono "$runner" 002_SupportVB/tests/bin/Debug/net48/SupportVB.Tests.dll 001_miteria/tests/bin/Debug/net48/miteria.Tests.dll -noshadow

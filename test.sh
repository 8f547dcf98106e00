#!/usr/bin/env bash
# Builds every part into install/ and runs the tests under Mono (under Xvfb, for the forms).
set -euo pipefail
cd "$(dirname "$0")"
dotnet build LiveDoc.slnx -nologo -v quiet
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
cd tests/bin
MONO_IOMAP=all xvfb-run -a mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
  LiveDoc.Tests.dll -noshadow -xml TestResults.xml "$@"

#!/usr/bin/env bash
# Builds the program, the Ameba stand-in and the tests, then runs the tests under Mono.
# Needs a display (DISPLAY) and Debian's python3-pyftpdlib; the tests start the FTP server and the
# Ameba stand-in on loopback themselves.
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build stubs/ameba/ameba.vbproj -nologo -v q
dotnet build tests/tests.vbproj -nologo -v q
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
timeout 1200 mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/bin/Debug/net48/tests.dll -noshadow

#!/usr/bin/env bash
# Installs what is missing, starts PostgreSQL with the schema, builds, and runs the tests under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
./setup.sh
dotnet build S02ImportData.slnx -nologo -v q
/usr/bin/python3 tests/data/make_xls.py
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe"
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests/bin/Debug/net48/S02ImportData.Tests.dll "$@"

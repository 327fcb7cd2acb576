#!/usr/bin/env bash
# Builds everything, starts the stand-ins (stubs/start.sh) and runs all tests under Xvfb.
# Arguments go to the xunit console runner (e.g. -class Tests.Testy_Import).
set -e
cd "$(dirname "$0")/.."
dotnet build JKAktualizacjaCenOptima.slnx -v q -nologo
bash stubs/start.sh
pakiety=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
# Mono keeps the file dialog's last folder and the parameters under ~/.mono; the tests get an empty
# home of their own, as a dialog that opens in a folder deleted since shows a message none answers.
dom=$(mktemp -d)
trap 'rm -rf "$dom"' EXIT
HOME=$dom MONO_IOMAP=all timeout 1200 xvfb-run -a -s "-screen 0 1024x768x24" \
    mono "$pakiety/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" tests/bin/Debug/net48/Tests.dll -noshadow "$@"

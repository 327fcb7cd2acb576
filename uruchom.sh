#!/usr/bin/env bash
# Builds the program, starts the stand-ins and opens the program: on the user's display, or under
# Xvfb where there is none.
set -e
cd "$(dirname "$0")"
dotnet build JKAktualizacjaCenOptima.slnx -v q -nologo
bash stubs/start.sh
program=src/bin/Debug/net48/JKAktualizacjaCenOptima.exe
if [ -n "$DISPLAY" ]; then
    MONO_IOMAP=all mono "$program"
else
    MONO_IOMAP=all xvfb-run -a -s "-screen 0 1024x768x24" mono "$program"
fi

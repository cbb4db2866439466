#!/bin/bash
# Installs what is missing, builds both programs and the tests, and runs the tests on a virtual X display.
set -e
cd "$(dirname "$0")/.."
packages="mono-runtime mono-devel libmono-system-windows-forms4.0-cil xvfb xauth ffmpeg xdotool"
if ! dpkg -s $packages >/dev/null 2>&1; then
    $(command -v sudo) apt-get update
    $(command -v sudo) env DEBIAN_FRONTEND=noninteractive apt-get install -y $packages
fi
dotnet build tests/Tests.vbproj
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x1024x24" mono xunit.console.exe Tests.dll -noshadow

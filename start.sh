#!/bin/bash
# Builds KissDejaVu and its stand-ins, lays out run/ (the program, Engines/ and Scripts/ from
# stubs/, the local service addresses in its config) and starts it, under Xvfb when there is no
# display. Arguments are handed to the program.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
dotnet build src/KissDejaVu.vbproj -nologo -v q
dotnet build stubs/Stubs.vbproj -nologo -v q
mkdir -p run/Engines run/bin
cp -r src/bin/Debug/. run/
cp stubs/bin/Debug/Stubs.exe stubs/xdg-open run/bin/
export PATH="$ROOT/run/bin:$PATH"
for tool in ffmpeg Comskip WMDMCMD; do cp stubs/bin/Debug/Stubs.exe "run/Engines/$tool.exe"; done
cd run
if [ -z "$DISPLAY" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono KissDejaVu.exe "$@"; fi
exec mono KissDejaVu.exe "$@"

#!/bin/bash
# Builds KissDejaVu and its stand-ins, lays out run/ (the program with its Scripts/, Engines/ from
# stubs/, the local service addresses in its config), starts the local stand-in servers and the
# program, under Xvfb when there is no display. Arguments are handed to the program.
set -e
cd "$(dirname "$0")"
ROOT=$PWD
dotnet build src/KissDejaVu.vbproj -nologo -v q
dotnet build stubs/Stubs.vbproj -nologo -v q
mkdir -p run/Engines run/bin "${WMDMCMD_DEVICE:-run/Device}"
cp -r src/bin/Debug/. run/
cp stubs/bin/Debug/Stubs.exe stubs/xdg-open run/bin/
export PATH="$ROOT/run/bin:$PATH"
sed -i '/<configuration>/r stubs/local.config' run/KissDejaVu.exe.config
for tool in ffmpeg Comskip WMDMCMD; do cp stubs/bin/Debug/Stubs.exe "run/Engines/$tool.exe"; done
cp stubs/Comskip.ini run/Engines/
# Mono starts a program named by a relative path only when it is marked executable.
chmod +x run/Engines/*.exe
trap 'kill $(jobs -p) 2> /dev/null' EXIT
# The update server: Update.xml over FTP, the installer over HTTP.
/usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 8621 -d stubs/update -u USERNAME -P PASSWORD > /dev/null 2>&1 &
/usr/bin/python3 -m http.server -b 127.0.0.1 -d stubs/update 8622 > /dev/null 2>&1 &
# The sign-in and upload service, with its accounts in run/youtube/users.txt ("name password" a line).
mono stubs/bin/Debug/Stubs.exe youtube 8623 run/youtube > /dev/null 2>&1 &
cd run
if [ -z "$DISPLAY" ]; then xvfb-run -a -s "-screen 0 1280x1024x24" mono KissDejaVu.exe "$@"; else mono KissDejaVu.exe "$@"; fi

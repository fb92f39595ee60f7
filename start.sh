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
for tool in ffmpeg Comskip WMDMCMD; do cp stubs/bin/Debug/Stubs.exe "run/Engines/$tool.exe"; done
cd run
YT=http://127.0.0.1:${YOUTUBE_PORT:-8091}
setting() { echo "<setting name=\"$1\" serializeAs=\"String\"><value>$2</value></setting>"; }
SETTINGS="$(setting sYouTubeLoginUrl $YT/youtube/accounts/ClientLogin)$(setting sYouTubeUploadUrl "$YT/feeds/api/users/{0}/uploads")"
PKT="Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089"
sed -i "s#<configuration>#&<configSections><sectionGroup name=\"applicationSettings\" type=\"System.Configuration.ApplicationSettingsGroup, System, $PKT\"><section name=\"KissDejaVu.My.MySettings\" type=\"System.Configuration.ClientSettingsSection, System, $PKT\"/></sectionGroup></configSections><applicationSettings><KissDejaVu.My.MySettings>$SETTINGS</KissDejaVu.My.MySettings></applicationSettings>#" KissDejaVu.exe.config
if [ -n "$YOUTUBE" ]; then mono ../stubs/bin/Debug/Stubs.exe youtube "${YT##*:}" youtube & trap "kill $!" EXIT; fi
if [ -z "$DISPLAY" ]; then xvfb-run -a -s "-screen 0 1280x1024x24" mono KissDejaVu.exe "$@"; exit; fi
mono KissDejaVu.exe "$@"

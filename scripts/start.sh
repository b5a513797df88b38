#!/usr/bin/env bash
# Installs what is missing, builds BeautyParlor and starts it on the user's display.
set -e
source "$(dirname "$0")/setup.sh"
cd "$root"
dotnet build src/BeautyParlor.vbproj -v q -nologo
exec mono src/bin/Debug/net48/BeautyParlor.exe

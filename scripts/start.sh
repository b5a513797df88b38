#!/usr/bin/env bash
# Installs what is missing, builds BeautyParlor and starts it on the user's display.
set -e
source "$(dirname "$0")/setup.sh"
cd "$root"
dotnet build src/BeautyParlor.vbproj -v q -nologo
# Mono names every other process after its executable file, and the program finds a copy of
# itself already running by its own name: the runtime is started under the program's name.
[ -x .data/BeautyParlor ] || cp "$(readlink -f "$(command -v mono)")" .data/BeautyParlor
exec .data/BeautyParlor src/bin/Debug/net48/BeautyParlor.exe

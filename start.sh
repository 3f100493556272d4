#!/usr/bin/env bash
# Starts ToyLauncher with mono on the user's display, with the stand-ins in stubs/.
set -euo pipefail
cd "$(dirname "$0")"
make -s -C stubs
dotnet build -c Release -v q -nologo src
# As an installer would: the sample images go into the app folder's Img when it has none.
img="${XDG_CONFIG_HOME:-$HOME/.config}/ToyLauncher/Img"
if [ ! -d "$img" ]; then
  mkdir -p "$img"
  cp src/Img/*.gif "$img/"
fi
export LD_LIBRARY_PATH="$PWD/stubs${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}" PATH="$PATH:$PWD/stubs" MONO_IOMAP=all
exec mono src/bin/Release/net48/ToyLauncher.exe

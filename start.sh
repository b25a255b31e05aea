#!/usr/bin/env bash
# Starts the built launcher under Mono, with the stand-ins in stubs/ on PATH (see README.md).
# LOCAL_APPDATA names the folder it gets as the user's Local AppData, by default ~/AppData/Local.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
appdata=${LOCAL_APPDATA:-$HOME/AppData/Local}
key="$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/explorer/user shell folders"
mkdir -p "$appdata" "$key"
echo "<values><value name=\"Local AppData\" type=\"string\">$appdata</value></values>" > "$key/values.xml"
export PATH="$here/stubs:$PATH" MONO_IOMAP=all
exe="$here/src/bin/Debug/net48/garvevia.exe"
if [ -n "${DISPLAY:-}" ]; then exec mono "$exe"; else exec xvfb-run -a mono "$exe"; fi

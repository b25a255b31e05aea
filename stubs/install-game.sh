#!/usr/bin/env bash
# Stand-in for the game's installation: makes the game's folder under the Local AppData folder
# that start.sh hands to the launcher (LOCAL_APPDATA, by default ~/AppData/Local).
mkdir -p "${LOCAL_APPDATA:-$HOME/AppData/Local}/2K Games/Mafia II"

#!/usr/bin/env bash
# Stand-in for the game's executable: it reads gameSettings.xml in the stand-in documents folder
# (FS15_DOCS, as start.sh sets it) and writes where the game would load its mods from, and which
# mods are there, to log.txt beside it and to standard output.
docs="${FS15_DOCS:-$HOME/fs15-documents}/my games/FarmingSimulator2015"
line=$(grep modsDirectoryOverride "$docs/gameSettings.xml")
active=$(sed -n 's/.*active="\([^"]*\)".*/\1/p' <<<"$line")
dir=$(sed -n 's/.*directory="\([^"]*\)".*/\1/p' <<<"$line" | tr '\\' '/')
[ "${active,,}" = true ] || dir="$docs/mods"
{
    echo "Loading mods from: $dir"
    for m in "$dir"/*; do
        [ -e "$m" ] && echo "  mod: ${m##*/}"
    done
} | tee "$docs/log.txt"

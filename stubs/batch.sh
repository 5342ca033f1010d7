#!/bin/sh
# Stand-in for the bundled batch resource updater (Batch.exe, not to be had here): reads the
# script in $1 and puts the bitmap that it names into the library that it names. The stand-in
# library holds its one bitmap as a plain BMP, so the bitmap is written over it.
field() { sed -n "s/^$1=//p" "$2" | tr -d '\r'; }
cp -- "$(field Bitmap "$1")" "$(field Library "$1")"

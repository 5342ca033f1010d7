#!/bin/sh
# Stand-in for the bundled image converter (32bitbitmap.exe, not to be had here): writes the
# picture in $1 beside it as a .bmp of 32 bits a pixel, handing the work to ImageMagick.
exec convert-im6.q16 "$1" -type TrueColorAlpha -define bmp3:alpha=true "BMP3:${1%.*}.bmp"

#!/bin/sh
# The start command: builds the program if needed, lays out the stand-in Windows files in the
# folder that it runs from (its build folder) where they are missing, and starts it with Mono.
# Given a command, such as the README's test command, runs that instead, with the same
# stand-ins. Either runs under xvfb-run where no display is set.
# The stand-in files: \Branding\Basebrd\Basebrd.dll stands in for Windows' branding library and
# holds its bitmap as a plain BMP, at first blank; \oobe\background.bmp is a blank logon
# background. Mono reports the Windows and System folders as "", so these are file names.
# Windows always has a Desktop folder; Mono's file dialog stops on an error box without one.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
[ -n "${DISPLAY:-}" ] || exec xvfb-run -a -s '-screen 0 800x600x24' sh "$0" "$@"
[ "$stubs/bat.so" -nt "$stubs/bat.c" ] ||
  gcc -shared -fPIC -DCMD="\"$stubs/cmd.sh\"" -o "$stubs/bat.so" "$stubs/bat.c" -ldl
export LD_PRELOAD="$stubs/bat.so"
mkdir -p "$HOME/Desktop"
[ $# -eq 0 ] || exec "$@"
dotnet build --nologo -v q "$stubs/../src"
cd "$stubs/../src/bin/Debug/net48"
[ -f '\Branding\Basebrd\Basebrd.dll' ] || convert-im6.q16 -size 350x50 xc:white \
  -type TrueColorAlpha -define bmp3:alpha=true 'BMP3:\Branding\Basebrd\Basebrd.dll'
[ -f '\oobe\background.bmp' ] || convert-im6.q16 -size 360x54 xc:SkyBlue 'BMP3:\oobe\background.bmp'
exec mono Windows7Brandingchanger.exe

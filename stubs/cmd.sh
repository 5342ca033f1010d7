#!/bin/sh
# Stand-in for Windows' cmd.exe (part of Windows, not rebuilt): runs the lines of the .bat in $1
# as cmd would, for the commands that Form1's Script.bat uses. `start X.vbs` stands in for the
# Windows Script Host: it prints the text of the script's MsgBox.
# %0 is the script itself. %windir% is the Windows folder as Mono reports it, the empty string,
# and an undefined variable such as %currentdir% expands to nothing.
set -f
bat=$1
# The name in this folder that matches $1 without regard to case, as on Windows; else $1.
name() { ls -A | grep -i -x -F -e "$1" | head -n 1 | grep . || printf '%s\n' "$1"; }
run() {
  case $(printf '%s' "$1" | tr 'A-Z' 'a-z') in
    @echo) ;;
    del) rm -f -- "$(name "$2")" ;;
    copy) cp -- "$(name "$2")" "$(name "$3")" ;;
    takeown|icacls) ;; # rights on a system file: not rebuilt, they succeed and change nothing
    start) sed -n 's/.*msgbox *"\([^"]*\)".*/\1/Ip' "$(name "$2")" ;;
    *) program=$(name "$1"); shift
       [ -f "$program" ] || { echo "'$program' is not recognized as a command" >&2; return 1; }
       sh "$program" "$@" ;;
  esac
}
tr -d '\r' < "$bat" | sed -e "s|%0|$bat|g" -e 's/%[A-Za-z_]*%//g' | while read -r line; do
  while :; do # A && B runs B only when A succeeds
    part=${line%%&&*}
    run $part || break
    [ "$part" = "$line" ] && break
    line=${line#*&&}
  done
done

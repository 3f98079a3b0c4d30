#!/bin/sh
# Stand-in for apktool.bat (apktool 1.x: "d APK DIR", "b DIR APK"): hands the call on to
# Debian's apktool, which wants the output after -o. The program's backslashes become '/'.
for a; do set -- "$@" "$(printf '%s' "$a" | tr '\\' /)"; shift; done
exec apktool "$1" "$2" -o "$3"

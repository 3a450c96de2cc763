#!/bin/sh
# Builds the Win32 stand-in, linked to libgdiplus, into folder $1, beside Designer.exe, and adds its
# Mono dllmap to Designer.exe.config there, or to the config of assembly $2 (by its full path: the
# test runner loads a shadow copy of Designer.exe).
set -e
here=$(dirname "$0")
config="$1/${2:-Designer.exe}.config"
gcc -shared -fPIC -O2 -o "$1/libwin32.so" "$here/win32.c" -lX11 -lgdiplus
[ -f "$config" ] || echo '<configuration>' > "$config"
lib=$(cd "$1" && pwd)/libwin32.so
{ grep -v -e '</configuration>' -e libwin32 -e 'Win32 stand-in' "$config"; sed "s|libwin32.so|$lib|" "$here/dllmap.xml"; echo '</configuration>'; } > "$config.new"
mv "$config.new" "$config"

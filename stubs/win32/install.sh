#!/bin/sh
# Builds the Win32 stand-in into folder $1, beside Designer.exe, and adds its Mono dllmap to
# Designer.exe.config there.
set -e
here=$(dirname "$0")
config="$1/Designer.exe.config"
gcc -shared -fPIC -O2 -o "$1/libwin32.so" "$here/win32.c" -lX11
[ -f "$config" ] || echo '<configuration>' > "$config"
if ! grep -q libwin32 "$config"; then
  { grep -v '</configuration>' "$config"; cat "$here/dllmap.xml"; echo '</configuration>'; } > "$config.new"
  mv "$config.new" "$config"
fi

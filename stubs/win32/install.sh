#!/bin/sh
# Builds the Win32 stand-in, linked to libgdiplus, into folder $1, beside Designer.exe, and adds its
# Mono dllmap to Designer.exe.config there, or to the configs of the assemblies named after $1 (by
# its full path: the test runner loads a shadow copy of Designer.exe).
set -e
here=$(dirname "$0")
dir=$1
shift
[ $# -gt 0 ] || set -- Designer.exe
gcc -shared -fPIC -O2 -o "$dir/libwin32.so" "$here/win32.c" -lX11 -lgdiplus
lib=$(cd "$dir" && pwd)/libwin32.so
for name in "$@"; do
    config="$dir/$name.config"
    [ -f "$config" ] || echo '<configuration>' > "$config"
    { grep -v -e '</configuration>' -e libwin32 -e 'Win32 stand-in' "$config"; sed "s|libwin32.so|$lib|" "$here/dllmap.xml"; echo '</configuration>'; } > "$config.new"
    mv "$config.new" "$config"
done

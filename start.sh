#!/bin/bash
# Starts the main program under Mono. Drive C: (%SystemDrive%) has a stand-in: a folder named
# "C:\" in the working folder drive/, which the Designer's watcher (C:\) and the file guard
# (%SystemDrive%\) resolve to; "C:" links to it for the paths MONO_IOMAP turns into "C:/".
# Arguments go to the program (e.g. -boot).
set -e
here=$(cd "$(dirname "$0")" && pwd)
bin=$here/002_Melvera/src/bin/Debug/net48
[ -f "$bin/Melvera.exe" ] || dotnet build "$here/002_Melvera/src/Melvera.vbproj" > /dev/null
mkdir -p "$here/drive/C:\\"
cd "$here/drive"
ln -sfn 'C:\' C:
# Keys every Windows has, under which the Explorer menu entries go (Mono's registry).
mkdir -p /etc/mono/registry/ClassesRoot/folder/shell '/etc/mono/registry/ClassesRoot/*/shell' 2> /dev/null || true
export SystemDrive=C: MONO_IOMAP=all
exec mono "$bin/Melvera.exe" "$@"

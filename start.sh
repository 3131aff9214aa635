#!/bin/bash
# Starts the main program under Mono. Drive C: (%SystemDrive%) has a stand-in: a folder named
# "C:\" in the working folder drive/, which the Designer's watcher (C:\) and the file guard
# (%SystemDrive%\) resolve to; "C:" links to it for the paths MONO_IOMAP turns into "C:/".
# Arguments go to the program (e.g. -boot).
set -e
here=$(cd "$(dirname "$0")" && pwd)
bin=$here/002_Melvera/src/bin/Debug/net48
exe="$bin/Telvevik Personal Guard.exe"
if [ ! -f "$exe" ]; then
    for p in 002_Melvera/src/Melvera 002_Melvera/shellfile/shellfile 002_Melvera/shellfolder/shellfolder \
             002_Melvera/xvirusstart/xvirusstart stubs/ToolStandIn/ToolStandIn; do
        dotnet build "$here/$p.vbproj" > /dev/null
    done
fi
mkdir -p "$here/drive/C:\\"
cd "$here/drive"
ln -sfn 'C:\' C:
# Keys every Windows has, under which the Explorer menu entries go (Mono's registry).
mkdir -p /etc/mono/registry/ClassesRoot/folder/shell '/etc/mono/registry/ClassesRoot/*/shell' 2> /dev/null || true
# Regedit's own key, made on its first run, where Open File Path sets the key regedit opens at.
mkdir -p "$HOME/.mono/registry/CurrentUser/software/microsoft/windows/currentversion/applets/regedit"
# The Windows programs the code starts by name have stand-ins in stubs/windows.
export PATH="$here/stubs/windows:$PATH" SystemDrive="$here/drive/C:" MONO_IOMAP=all
# The update server and the cloud scan are the vendor's: on a first start the two settings that
# hold their addresses point at the stand-in (stubs/UpdateServer) on this machine, port $PORT.
# Mono keeps them in <company>/<exe name>_Url_<SHA-1 of the exe's file URL, spaces as %20>.
cfg="${XDG_DATA_HOME:-$HOME/.local/share}/Zenbetec/Telvevik Personal Guard.exe_Url_$(printf 'file://%s' "${exe// /%20}" | sha1sum | cut -c1-40)"
if [ ! -f "$cfg/user.config" ]; then
    mkdir -p "$cfg"
    cat > "$cfg/user.config" <<XML
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="userSettings" type="System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="Melvera.My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" requirePermission="false" />
    </sectionGroup>
  </configSections>
  <userSettings>
    <Melvera.My.MySettings>
      <setting name="updateserver" serializeAs="String">
        <value>http://127.0.0.1:${PORT:-8080}/update/</value>
      </setting>
      <setting name="cloudscan" serializeAs="String">
        <value>http://127.0.0.1:${PORT:-8080}/cloudscan.php</value>
      </setting>
    </Melvera.My.MySettings>
  </userSettings>
</configuration>
XML
fi
# Mono names a process after its executable file (mono-sgen): run by a copy of mono named as the
# program, it has the process name it has on Windows, by which the uninstaller ends it; so has
# the program that another program of its folder starts (RUN=xvirusstart.exe: the logon task's).
cp -u "$(readlink -f "$(command -v mono)")" "${exe%.exe}"
exec "${exe%.exe}" "$bin/${RUN:-${exe##*/}}" "$@"

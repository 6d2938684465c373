#!/usr/bin/env bash
# Points the program at the stand-ins before it starts (README, "Start the program"): writes the
# user.config that Mono reads for this WindowsApplication1.exe, with the update server
# (UpdateServer, UpdateServerPing) and the receiver (ONET_IP) at <ip>.
# Usage: stubs/settings.sh <ip> <path of WindowsApplication1.exe>
set -euo pipefail
exe=$(realpath "$2")
# Mono: <data home>/<AssemblyCompany>/<exe file name>_Url_<sha1 of the assembly's code base URL>/
hash=$(printf 'file://%s' "$exe" | sha1sum | cut -c1-40)
dir=${XDG_DATA_HOME:-$HOME/.local/share}/WindowsApplication1/$(basename "$exe")_Url_$hash
mkdir -p "$dir"
cat > "$dir/user.config" <<EOF
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="userSettings" type="System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="WindowsApplication1.My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" requirePermission="false" />
    </sectionGroup>
  </configSections>
  <userSettings>
    <WindowsApplication1.My.MySettings>
      <setting name="UpdateServer" serializeAs="String"><value>$1:8080</value></setting>
      <setting name="UpdateServerPing" serializeAs="String"><value>$1</value></setting>
      <setting name="ONET_IP" serializeAs="String"><value>$1</value></setting>
    </WindowsApplication1.My.MySettings>
  </userSettings>
</configuration>
EOF
echo "$dir/user.config"

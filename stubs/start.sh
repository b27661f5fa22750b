#!/usr/bin/env bash
# Starts the label printer with its stand-ins: the CUPS printers of printers.sh, the order service
# stand-in (OrderService) on http://localhost:8080/ and the label program stand-in (LabelProgram).
# On the first start it writes the program's user settings ApiUrl, ApiKey and ExLabelFilePath to
# point at them; later starts keep what was saved.
set -e
cd "$(dirname "$0")/.."
for project in src/NORRAVO.vbproj stubs/OrderService/OrderService.vbproj stubs/LabelProgram/LabelProgram.vbproj; do
    dotnet build -v q -nologo "$project" > /dev/null
done
bash stubs/printers.sh
key=$(printf 'label:printer' | base64)
exe=$(ls "$PWD"/src/bin/Debug/net48/linux-*/NORRAVO.exe | head -n 1)
config="${XDG_DATA_HOME:-$HOME/.local/share}/NORRAVO/NORRAVO.exe_Url_$(printf 'file://%s' "$exe" | sha1sum | cut -c1-40)/user.config"
if [ ! -f "$config" ]; then
    mkdir -p "$(dirname "$config")"
    cat > "$config" <<EOT
<?xml version="1.0" encoding="utf-8"?>
<configuration>
  <configSections>
    <sectionGroup name="userSettings" type="System.Configuration.UserSettingsGroup, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089">
      <section name="NORRAVO.My.MySettings" type="System.Configuration.ClientSettingsSection, System, Version=4.0.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089" requirePermission="false" />
    </sectionGroup>
  </configSections>
  <userSettings><NORRAVO.My.MySettings>
  <setting name="ApiUrl" serializeAs="String"><value>http://localhost:8080/</value></setting>
  <setting name="ApiKey" serializeAs="String"><value>$key</value></setting>
  <setting name="ExLabelFilePath" serializeAs="String"><value>$PWD/stubs/LabelProgram/bin/Debug/net48/LabelProgram.exe</value></setting>
</NORRAVO.My.MySettings></userSettings>
</configuration>
EOT
fi
mono stubs/OrderService/bin/Debug/net48/OrderService.exe http://localhost:8080/ "$key" &
trap "kill $!" EXIT
cd "$(dirname "$exe")"
MONO_IOMAP=all mono NORRAVO.exe

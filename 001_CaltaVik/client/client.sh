#!/usr/bin/env bash
# Starts the client shell (bin/Client/Client.exe, settings in nusql.cfg beside it) under Mono.
# First it gives the .NET check (isfFramework) the Windows host it looks for: Mono takes
# "C:\windows\Microsoft.NET\Framework\" as one folder name relative to the current folder, and
# reads HKEY_LOCAL_MACHINE from its file-backed registry under MONO_REGISTRY_PATH. The programs the
# client starts by bare name (iexplore.exe, MailSender.exe) are looked for in the current folder.
set -e
cd "$(dirname "$0")/../../bin/Client"
mkdir -p 'C:\windows\Microsoft.NET\Framework\/v2.0.50727'
export MONO_REGISTRY_PATH="$PWD/registry"
key="$MONO_REGISTRY_PATH/LocalMachine/software/microsoft/net framework setup/ndp/v2.0.50727"
mkdir -p "$key"
printf '<values>\n<value name="Install" type="int">1</value>\n<value name="SP" type="int">2</value>\n</values>\n' > "$key/values.xml"
ln -sf ../iexplore/iexplore.exe ../MailSender/MailSender.exe ../MailSender/MailSender.exe.config .
exec mono Client.exe "$@"

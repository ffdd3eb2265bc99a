#!/usr/bin/env bash
# Gives the client in bin/Client what it looks for on a Windows host; client.sh sources it and the
# test harness runs it. The .NET check (isfFramework) reads "C:\windows\Microsoft.NET\Framework\":
# Mono's DirectoryInfo.Exists takes that as one folder name relative to the current folder, while
# under MONO_IOMAP=all its GetDirectories maps the backslashes to C:/windows/..., so the folder is
# made both ways. HKEY_LOCAL_MACHINE comes from Mono's file-backed registry under
# MONO_REGISTRY_PATH. The programs the client starts by bare name (iexplore.exe, MailSender.exe)
# are looked for in the current folder.
cd "$(dirname "${BASH_SOURCE[0]}")/../../bin/Client"
mkdir -p 'C:\windows\Microsoft.NET\Framework\/v2.0.50727' 'C:/windows/Microsoft.NET/Framework/v2.0.50727'
export MONO_REGISTRY_PATH="$PWD/registry"
key="$MONO_REGISTRY_PATH/LocalMachine/software/microsoft/net framework setup/ndp/v2.0.50727"
mkdir -p "$key"
printf '<values>\n<value name="Install" type="int">1</value>\n<value name="SP" type="int">2</value>\n</values>\n' > "$key/values.xml"
ln -sf ../iexplore/iexplore.exe ../MailSender/MailSender.exe ../MailSender/MailSender.exe.config .
# The printer, when run as root: a CUPS queue (Debian's cups) that prints to a file, made the default.
if [ -w /etc/cups/cups-files.conf ]; then
  grep -qx 'FileDevice Yes' /etc/cups/cups-files.conf || echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
  [ -S /run/cups/cups.sock ] || /usr/sbin/cupsd
  lpadmin -p FilePrinter -E -v file:///tmp/FilePrinter.prn -m drv:///sample.drv/generic.ppd && lpadmin -d FilePrinter
fi

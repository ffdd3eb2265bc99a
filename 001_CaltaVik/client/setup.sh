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
  running() { LC_ALL=C lpstat -r 2>/dev/null | grep -q 'is running'; }  # the socket may outlive cupsd
  if ! grep -qx 'FileDevice Yes' /etc/cups/cups-files.conf; then
    echo 'FileDevice Yes' >> /etc/cups/cups-files.conf
    running && kill "$(cat /run/cups/cupsd.pid)" && sleep 1  # cupsd reads this file when it starts
  fi
  running || /usr/sbin/cupsd
  lpadmin -p FilePrinter -E -v file:///tmp/FilePrinter.prn -m drv:///sample.drv/generic.ppd && lpadmin -d FilePrinter
fi

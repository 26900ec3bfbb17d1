#!/bin/bash
# Starts the stand-in web service on 127.0.0.1:${PORT:-18080}, then the program, installed where it looks for
# itself (/BACKUP/FENBEDOR, i.e. \BACKUP\FENBEDOR under MONO_IOMAP=all). Without a display it runs under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
port=${PORT:-18080}
dotnet build src/App.vbproj -nologo -v:q
dotnet build stubs/Service/ServiceHost.vbproj -nologo -v:q
dotnet build stubs/Updater/Updater.vbproj -nologo -v:q
# Installed as \BACKUP\FENBEDOR\FENBEDOR.EXE, the name the program reads its version from (MONO_IOMAP maps the
# backslashes, not the case), with its config beside it.
mkdir -p /BACKUP/FENBEDOR
rm -f /BACKUP/FENBEDOR/FENBEDOR.exe /BACKUP/FENBEDOR/FENBEDOR.exe.config
cp src/bin/Debug/net48/* /BACKUP/FENBEDOR/
mv /BACKUP/FENBEDOR/FENBEDOR.exe /BACKUP/FENBEDOR/FENBEDOR.EXE
mv /BACKUP/FENBEDOR/FENBEDOR.exe.config /BACKUP/FENBEDOR/FENBEDOR.EXE.config
mono stubs/Service/bin/ServiceHost.exe "$port" > /tmp/stand-in-service.log 2>&1 &
svc=$!
trap 'kill $svc' EXIT
until grep -q listening /tmp/stand-in-service.log; do sleep 0.2; kill -0 $svc; done
cat /tmp/stand-in-service.log
export MONO_IOMAP=all
# The program runs in the device's culture (Turkish: decimal comma, day.month.year); the service keeps its own.
export LANG=tr_TR.UTF-8
if [ -n "${DISPLAY:-}" ]; then
  mono /BACKUP/FENBEDOR/FENBEDOR.EXE
else
  xvfb-run -a -s "-screen 0 800x600x24" mono /BACKUP/FENBEDOR/FENBEDOR.EXE
fi

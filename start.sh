#!/usr/bin/env bash
# Builds and starts the program under Mono: fills Mono's font registry from fontconfig
# (stubs/winstub/fontregistry.sh), starts the web-service stand-in beside the program and puts
# the host-program stand-ins (stubs/host) on PATH. Without a display it runs under Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build 001_lorsarex/src/App.vbproj -nologo -v q
dotnet build stubs/ServiceStandIn/ServiceStandIn.vbproj -nologo -v q
sh stubs/winstub/fontregistry.sh
(cd stubs/ServiceStandIn/bin/Debug/net48 && exec mono ServiceStandIn.exe 8731) &
SERVICE=$!
trap 'kill $SERVICE 2>/dev/null' EXIT
# PROCESSOR_ARCHITECTURE is always set on Windows, and the program reads it (cGlobal.CpuIs64Bit).
export PATH="$PWD/stubs/host:$PATH" MONO_IOMAP=all PROCESSOR_ARCHITECTURE=AMD64
# Printing goes to the PDF printer of CUPS (Debian cups and printer-driver-cups-pdf) where it runs.
pgrep -x cupsd >/dev/null || cupsd 2>/dev/null || true
# Debian's printer-driver-cups-pdf adds its queue only where cupsd ran at install time: add it here.
for i in $(seq 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
lpstat -p >/dev/null 2>&1 || { lpadmin -p PDF -E -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd \
    -o printer-is-shared=no && lpadmin -d PDF; } || true
for i in $(seq 20); do lpstat -p >/dev/null 2>&1 && break; sleep 0.5; done
APP=001_lorsarex/src/bin/Debug/net48/App.exe
if [ -n "$DISPLAY" ]; then mono "$APP"; else xvfb-run -a -s "-screen 0 1280x1024x24" mono "$APP"; fi

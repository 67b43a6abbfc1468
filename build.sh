#!/usr/bin/env bash
# Installs what the build and the programs need (Debian packages), builds every part into bin/,
# and with "test" runs the tests under Xvfb.  Usage: bash build.sh [test]
set -euo pipefail
cd "$(dirname "$0")"
need=()
for p in mono-complete:mono xvfb:xvfb-run xauth:xauth p7zip-full:7z gcc:gcc make:make xdg-utils:xdg-open; do
  command -v "${p#*:}" >/dev/null 2>&1 || need+=("${p%%:*}")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi
# virtual PDF printer for the viewer's print jobs (CUPS with cups-pdf; pages land in ~/PDF)
if ! command -v cupsd >/dev/null 2>&1 || [ ! -e /usr/lib/cups/backend/cups-pdf ]; then
  apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq cups printer-driver-cups-pdf >/dev/null
fi
pgrep -x cupsd >/dev/null || cupsd
for i in 1 2 3 4 5 6 7 8 9 10; do lpstat -r 2>/dev/null | grep -q "scheduler is running" && break; sleep 1; done
lpstat -v PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -m lsb/usr/cups-pdf/CUPS-PDF_opt.ppd -E
lpadmin -d PDF
# native stand-ins (stubs/native) for the engine, the protect-key driver and Windows DLLs
if [ -f stubs/native/Makefile ]; then make -s -C stubs/native OUT="$PWD/bin"; fi
dotnet build PCBViewer.sln -nologo -v q
if [ "${1:-}" = test ]; then
  xvfb-run -a env MONO_IOMAP=all LD_LIBRARY_PATH="$PWD/bin" dotnet test Tests/Tests.vbproj -nologo --no-build
fi

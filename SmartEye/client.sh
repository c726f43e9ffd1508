#!/usr/bin/env bash
# Starts the SmartEye client (SmartEye.exe) under Mono, building it first if needed.
# The stand-ins it talks to must be running: bash stubs/vendor-servers.sh start (see README).
cd "$(dirname "$0")/.." || exit 1
root=$PWD
exe=$root/SmartEye/src/bin/Debug/SmartEye.exe
[ -f "$exe" ] || dotnet build SmartEye/src/LorreZoSmartEye.vbproj -nologo -v q || exit 1
export MONO_IOMAP=all PATH="$root/stubs/bin:$PATH"
export SMARTEYE_ARCHIVE_SERVICE="${SMARTEYE_ARCHIVE_SERVICE:-$root/SmartEyeArchiveService/src/bin/Debug/SmartEyeArchiveService.exe}"
if [ -z "$DISPLAY" ]; then
    export DISPLAY=:99
    [ -e /tmp/.X11-unix/X99 ] || { Xvfb :99 -screen 0 1280x1024x24 >/dev/null 2>&1 & sleep 1; }
fi
exec mono "$exe" "$@"

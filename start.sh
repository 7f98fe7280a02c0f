#!/bin/bash
# Starts BrireRix on the current DISPLAY with the stand-ins from stubs/: the desktop (user32),
# Explorer, the browser and the help viewer, and the vendor's server behind http_proxy.
set -e
here="$(cd "$(dirname "$0")" && pwd)"
[ -f "$here/src/bin/Debug/net48/BrireRix.exe" ] || "$here/build.sh"
export MONO_IOMAP=all LD_LIBRARY_PATH="$here/stubs/user32" PATH="$here/stubs/bin:$PATH" MONO_HELP_VIEWER="$here/stubs/bin/help-viewer"
port=${VENDOR_PORT:-18480}
(cd "$here/stubs/VendorServer" && exec mono bin/Debug/net48/VendorServer.exe "$port" "${VENDOR_VERSION:-1.0.0.0}" wallpapers ../Installer/bin/Debug/net48/Installer.exe) &
server=$!
trap 'kill $server 2>/dev/null' EXIT
export http_proxy="http://127.0.0.1:$port"
mono "$here/src/bin/Debug/net48/BrireRix.exe" "$@"

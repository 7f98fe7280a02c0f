#!/bin/bash
# Builds the program, the tests and every stand-in in stubs/.
set -e
cd "$(dirname "$0")"
dotnet build -nologo -v q tests/BrireRix.Tests.vbproj
dotnet build -nologo -v q stubs/VendorServer/VendorServer.vbproj
dotnet build -nologo -v q stubs/Installer/Installer.vbproj
gcc -shared -fPIC -O2 -o stubs/user32/libuser32.so stubs/user32/user32.c -lX11

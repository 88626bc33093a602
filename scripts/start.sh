#!/bin/bash
# Builds and starts the screen against the sample database h0553mt, on the current display.
set -e
cd "$(dirname "$0")/.."
bash scripts/install.sh
bash db/setup.sh h0553mt
dotnet build src/H0553MT.vbproj -c Release -nologo -v q
cd src/bin/Release/net48
MONO_IOMAP=all mono H0553MT.exe

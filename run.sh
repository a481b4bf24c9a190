#!/bin/bash
# Builds and starts the program with the host stand-in (stubs/); under Xvfb when there is no display.
set -e
cd "$(dirname "$0")"
dotnet build src/BRIMELIA.vbproj -v q -nologo -clp:ErrorsOnly
. stubs/host-env.sh src/bin/Debug/net48
if [ -z "$DISPLAY" ]; then exec xvfb-run -a -s "-screen 0 1280x1024x24" mono src/bin/Debug/net48/BRIMELIA.exe; fi
exec mono src/bin/Debug/net48/BRIMELIA.exe

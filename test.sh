#!/bin/bash
# Builds the program and the tests, then runs the tests through Mono under Xvfb with the host stand-in.
set -e
cd "$(dirname "$0")"
dotnet build tests/BRIMELIA.Tests -v q -nologo -clp:ErrorsOnly
export PLANEX_RUN=$PWD/.run/test
rm -rf "$PLANEX_RUN"
. stubs/host-env.sh tests/BRIMELIA.Tests/bin/Debug/net48
DOTNET_CLI_UI_LANGUAGE=en xvfb-run -a -s "-screen 0 1280x1024x24" dotnet test tests/BRIMELIA.Tests --no-build "$@"

#!/bin/bash
# Starts the built program (bash .ci/run builds it) under Mono, on this display or under Xvfb.
cd "$(dirname "$0")"
bash stubs/install.sh || exit 1
export MONO_IOMAP=all COMPUTERNAME="${COMPUTERNAME:-$(hostname)}" PATH="$PWD/stubs/bin:$PATH"
exe=src/bin/Release/net48/ExcelReportMaker.exe
if [ -n "$DISPLAY" ]; then exec mono "$exe" "$@"; fi
exec xvfb-run -a -s "-screen 0 1280x1024x24" mono "$exe" "$@"

#!/usr/bin/env bash
# Builds and starts yMail2 under Mono (use `xvfb-run -a ./run.sh` where there is no display).
set -e
cd "$(dirname "$0")"
dotnet build src/yMail2.vbproj -nologo -v q
export MONO_IOMAP=all PATH="$PWD/stubs/bin:$PATH"
exec mono src/bin/Debug/net48/yMail2.exe "$@"

#!/usr/bin/env bash
# Builds src, stubs and tests, starts the local POP3 and SMTP servers and runs every test under Mono.
set -uo pipefail
cd "$(dirname "$0")"
NUGET="${NUGET_PACKAGES:-$HOME/.nuget/packages}"
dotnet build tests/yMail2.Tests.vbproj -nologo -v q || exit 1
RUN="$PWD/.testrun"
rm -rf "$RUN"; mkdir -p "$RUN/config" "$RUN/home"
export POP3_PORT=${POP3_PORT:-11110} SMTP_PORT=${SMTP_PORT:-12525}
bash tests/mailservers.sh start "$RUN/mail" || exit 1
trap 'bash tests/mailservers.sh stop "$RUN/mail"' EXIT
export MONO_IOMAP=all PATH="$PWD/stubs/bin:$PATH" XDG_CONFIG_HOME="$RUN/config" HOME="$RUN/home" YMAIL_MAILDIR="$RUN/mail"
xvfb-run -a mono "$NUGET/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    tests/bin/Debug/net48/yMail2.Tests.dll -parallel none -xml "$RUN/results.xml"
rc=$?
python3 - "$RUN/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find("assembly")
    print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors', 0))} failed, {a.get('skipped')} skipped")
except Exception as e:
    print("0 passed, 1 failed"); sys.exit(1)
PY
exit $rc

#!/usr/bin/env bash
# Builds src, stubs and tests, starts the local POP3 and SMTP servers and runs every test under Mono.
# Extra arguments go to the xunit runner (e.g. ./test.sh -class StartTests). Set YMAIL_ARTIFACTS to
# build elsewhere than the projects' bin folders, and POP3_PORT/SMTP_PORT/YMAIL_TESTRUN to run two at once.
set -uo pipefail
cd "$(dirname "$0")"
NUGET="${NUGET_PACKAGES:-$HOME/.nuget/packages}"
if [ -n "${YMAIL_ARTIFACTS:-}" ]; then
    dotnet build tests/yMail2.Tests.vbproj -nologo -v q --artifacts-path "$YMAIL_ARTIFACTS" || exit 1
    DLL="$YMAIL_ARTIFACTS/bin/yMail2.Tests/debug/yMail2.Tests.dll"
else
    dotnet build tests/yMail2.Tests.vbproj -nologo -v q || exit 1
    DLL=tests/bin/Debug/net48/yMail2.Tests.dll
fi
RUN="${YMAIL_TESTRUN:-$PWD/.testrun}"
rm -rf "$RUN"; mkdir -p "$RUN/config" "$RUN/home"
export POP3_PORT=${POP3_PORT:-11110} SMTP_PORT=${SMTP_PORT:-12525}
# The servers' state lives under /tmp: dovecot's users can't reach a checkout inside a private folder.
MAIL=$(mktemp -d /tmp/ymail-mail.XXXXXX)
bash tests/mailservers.sh start "$MAIL" || exit 1
trap 'bash tests/mailservers.sh stop "$MAIL"; rm -rf "$MAIL"' EXIT
export YMAIL_XUNIT_CONSOLE="$NUGET/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" YMAIL_REPO="$PWD"
export MONO_IOMAP=all PATH="$PWD/stubs/bin:$PATH" XDG_CONFIG_HOME="$RUN/config" HOME="$RUN/home" YMAIL_MAILDIR="$MAIL"
xvfb-run -a mono "$NUGET/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe" \
    "$DLL" -parallel none -noappdomain -xml "$RUN/results.xml" "$@"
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

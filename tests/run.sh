#!/usr/bin/env bash
# Builds the whole solution and runs the tests under Mono on an X display, with the CUPS-PDF
# printer as the default queue. Starts Xvfb and cupsd itself when none runs.
set -euo pipefail
cd "$(dirname "$0")/.."
export MONO_IOMAP=all

dotnet build RalriliaABVerifier.slnx -nologo -v q -clp:ErrorsOnly

if [ -z "${DISPLAY:-}" ]; then
    Xvfb :97 -screen 0 1280x1024x24 >/dev/null 2>&1 &
    export DISPLAY=:97
    sleep 2
fi
if ! pgrep -x cupsd >/dev/null; then
    cupsd
    for _ in $(seq 1 20); do lpstat -r >/dev/null 2>&1 && break; sleep 0.5; done
fi
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -E -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd
lpadmin -d PDF

packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
# Each run starts from a home of its own, so the user settings, AppData files and the registry
# (recent files) that one run saves do not carry over to the next.
export XDG_CACHE_HOME="${XDG_CACHE_HOME:-$HOME/.cache}"
testhome=$(mktemp -d)
trap 'rm -rf "$testhome"' EXIT
HOME=$testhome timeout 1800 mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/bin/Debug/net48/RalriliaABVerifier.Tests.dll -noappdomain "$@"

#!/usr/bin/env bash
# Builds the program, the stand-ins and the tests, then runs the tests under Mono and Xvfb.
# Prints "N passed, N failed" and exits non-zero when a test fails.
set -uo pipefail
cd "$(dirname "$0")/.."
dotnet build MultiDEC.slnx -nologo -v q -clp:ErrorsOnly || exit 1
runner="${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe"
# Mono's libgdiplus now and then aborts the process (a double free in GdipDeleteRegion), which
# then hangs: each run has a time limit, and a run that left no results is made once more.
for attempt in 1 2; do
    work="$(mktemp -d)"
    export LANG=fr_FR.UTF-8 MONO_IOMAP=all TMPDIR="$work/tmp" TEMP="$work/tmp" TMP="$work/tmp" XDG_CONFIG_HOME="$work/config" XDG_DATA_HOME="$work/data"
    mkdir -p "$TMPDIR" "$XDG_CONFIG_HOME" "$XDG_DATA_HOME"
    xvfb-run -a timeout -k 30 900 mono "$runner" tests/MultiDEC.Tests/bin/Debug/net48/MultiDEC.Tests.dll -noshadow -xml "$work/results.xml" "$@"
    [ -s "$work/results.xml" ] && break
    echo "The test run ended without results (crash or time limit)."
done
python3 - "$work/results.xml" <<'PY'
import sys, xml.etree.ElementTree as ET
try:
    a = ET.parse(sys.argv[1]).getroot().find('assembly')
    total, failed = int(a.get('total')), int(a.get('failed')) + int(a.get('errors', 0))
    print(f"{total - failed - int(a.get('skipped'))} passed, {failed} failed")
    sys.exit(1 if failed else 0)
except Exception as e:
    print("0 passed, 1 failed"); sys.exit(1)
PY

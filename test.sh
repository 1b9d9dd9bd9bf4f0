#!/usr/bin/env bash
# Builds the program, its stand-ins and the tests, and runs the tests with mono under Xvfb.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build tests/PPH1503.Tests.vbproj -nologo -v q
# Mono's config with stubs/pty.config, so a serial port opens on the serial wire's pty.
export MONO_CONFIG=/tmp/pph1503-mono.config
sed 's#</configuration>##' /etc/mono/config | cat - stubs/pty.config > "$MONO_CONFIG"
# Help > Contents runs this viewer, as in start.sh.
export MONO_HELP_VIEWER=xchm
packages=$(dotnet nuget locals global-packages --list | sed 's/^[^:]*: *//')
mkdir -p tests/results
status=0
xvfb-run -a -s "-screen 0 1280x800x24" mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" \
    tests/bin/Debug/net48/PPH1503.Tests.dll -noshadow -parallel none -xml tests/results/results.xml "$@" || status=$?
python3 - <<'PY'
import xml.etree.ElementTree as ET
a = ET.parse('tests/results/results.xml').getroot().find('assembly')
print(f"{a.get('passed')} passed, {int(a.get('failed')) + int(a.get('errors'))} failed")
PY
exit $status

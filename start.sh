#!/usr/bin/env bash
# Starts the supply's stand-in on 127.0.0.1:1026 (its settings may follow: --load OHMS --lfr HZ),
# the serial wire /tmp/ttyPPH bridged to it, and the program, under Xvfb when there is no display.
# The stand-ins stop when the program ends.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build src/PPH1503.vbproj -nologo -v q
dotnet build stubs/Supply/Supply.vbproj -nologo -v q
# Mono's config with stubs/pty.config, so a serial port opens on the serial wire's pty.
export MONO_CONFIG=/tmp/pph1503-mono.config
sed 's#</configuration>##' /etc/mono/config | cat - stubs/pty.config > "$MONO_CONFIG"
mono stubs/Supply/bin/Debug/net48/Supply.exe "$@" &
supply=$!
trap 'kill $supply ${wire:-} 2>/dev/null' EXIT
for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/1026) 2>/dev/null && break; sleep 0.2; done
socat PTY,link=/tmp/ttyPPH,raw,echo=0 TCP:127.0.0.1:1026 &
wire=$!
cd src/bin/Debug/net48
# Help > Contents opens Help.chm in the viewer that Mono's Help.ShowHelp runs.
export MONO_HELP_VIEWER=xchm
if [ -n "${DISPLAY:-}" ]; then
    mono PPH1503.exe
else
    xvfb-run -a -s "-screen 0 1280x800x24" mono PPH1503.exe
fi

#!/usr/bin/env bash
# Installs what the program, its stand-ins and its tests need (as root), and restores the packages.
set -euo pipefail
cd "$(dirname "$0")"
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y --no-install-recommends mono-devel libmono-system-windows-forms4.0-cil \
    libmono-system-xml-linq4.0-cil xvfb xauth socat libsdl2-2.0-0 fp-utils xchm
dotnet restore tests/PPH1503.Tests.vbproj

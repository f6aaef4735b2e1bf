#!/usr/bin/env bash
# Builds every part, then runs every test under Mono. The tests send ICMP over raw sockets and
# open windows, so they need root and an X display: xvfb-run -a ./test.sh
set -e
cd "$(dirname "$0")"
dotnet build SKICMP.slnx
packages=$(dotnet nuget locals global-packages --list | sed 's/^global-packages: //')
mono "$packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" tests/*/bin/Debug/net48/*.Tests.dll -parallel none

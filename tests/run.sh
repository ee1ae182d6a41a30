#!/usr/bin/env bash
# Builds both parts, the unit stand-in and the tests, then runs every test under Mono on Xvfb with
# the serial-line stand-in preloaded and the registry (~/.mono/registry) in a fresh home.
set -e
top=$(cd "$(dirname "$0")/.." && pwd)
dotnet build -nologo -v q "$top/tests"
out=$top/tests/bin/Debug/net48
export NUGET_PACKAGES=${NUGET_PACKAGES:-$HOME/.nuget/packages} DOTNET_CLI_HOME=${DOTNET_CLI_HOME:-$HOME}
home=$(mktemp -d)
trap 'rm -rf "$home"' EXIT
HOME=$home LD_PRELOAD=$out/libptyserial.so xvfb-run -a dotnet test --no-build "$top/tests" "$@"

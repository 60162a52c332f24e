#!/bin/bash
# Builds the program and runs its tests under a virtual display, with the settings that the tests
# save kept in a temporary home folder instead of the user's.
set -e
cd "$(dirname "$0")/.."
dotnet build tests
HOME=$(mktemp -d) DOTNET_CLI_HOME="$HOME" MONO_IOMAP=all xvfb-run -a dotnet test tests --no-build

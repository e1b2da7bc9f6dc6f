#!/bin/bash
# Builds the program and its tests and runs the tests under Mono in Xvfb, installing Mono, Xvfb
# and openssl from Debian's packages where they are missing.
set -e
cd "$(dirname "$0")/.."
if ! command -v mono >/dev/null || ! command -v xvfb-run >/dev/null || ! command -v openssl >/dev/null; then
    apt-get update -qq
    DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-complete xvfb xauth openssl >/dev/null
fi
dotnet build tests -nologo -v q
# The runner's argument is the bare file name, which the tests list as a domain (see README.md).
cd tests/bin/Debug/net48
MONO_IOMAP=all xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe" MailEnableDomainKeys.Tests.dll

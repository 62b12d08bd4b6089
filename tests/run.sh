#!/usr/bin/env bash
# The README's test command: installs what the tests need from Debian's packages (as root),
# starts the local servers from stubs/, builds, and runs every test with Mono under Xvfb.
set -euo pipefail
cd "$(dirname "$0")/.."
PACKAGES="mono-complete ca-certificates-mono xvfb xauth python3-pyftpdlib python3-asyncssh python3-aiosmtpd openssh-client openssl"
# shellcheck disable=SC2086
dpkg -s $PACKAGES >/dev/null 2>&1 || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $PACKAGES >/dev/null; }

export MINOLIX_SERVERS=${MINOLIX_SERVERS:-/tmp/minolix-servers}
bash stubs/servers.sh "$MINOLIX_SERVERS"
trap 'kill "$(cat "$MINOLIX_SERVERS/servers.pid")" 2>/dev/null || true' EXIT

dotnet build tests/MINOLIX.Tests.vbproj -nologo -v q
BIN=tests/bin/Debug/net48
set +e
MONO_IOMAP=all xvfb-run -a -s "-screen 0 1280x800x24" mono "$BIN/xunit.console.exe" "$BIN/MINOLIX.Tests.exe" -parallel none | tee /tmp/minolix-tests.log
status=${PIPESTATUS[0]}
set -e
# The plain closing line: N passed, N failed.
awk '/Total:/ { for (i = 1; i < NF; i++) { gsub(",", "", $(i + 1)); v[$i] = $(i + 1) }
  print v["Total:"] - v["Errors:"] - v["Failed:"] - v["Skipped:"] " passed, " v["Errors:"] + v["Failed:"] " failed" }' /tmp/minolix-tests.log
exit "$status"

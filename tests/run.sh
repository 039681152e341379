#!/usr/bin/env bash
# Builds both programs and their tests, starts the Wolfram Alpha stub on this machine, and runs
# every test under Xvfb. Usage: bash tests/run.sh
set -euo pipefail
cd "$(dirname "$0")/.."
dotnet build 001_DralaNia/tests
dotnet build 002_BrideVik/tests

PYTHON=python3
$PYTHON -c "import sympy" 2>/dev/null || PYTHON=/usr/bin/python3
PORT=$($PYTHON -c "import socket; s = socket.socket(); s.bind(('127.0.0.1', 0)); print(s.getsockname()[1])")
export WOLFRAM_APPID=TEST-APPID
$PYTHON stubs/wolframalpha.py "$PORT" "$WOLFRAM_APPID" &
STUB=$!
trap 'kill $STUB' EXIT
for i in $(seq 100); do (echo > /dev/tcp/127.0.0.1/$PORT) 2>/dev/null && break; sleep 0.1; done

export http_proxy=http://127.0.0.1:$PORT MONO_IOMAP=all
xvfb-run -a mono "${NUGET_PACKAGES:-$HOME/.nuget/packages}/nunit.consolerunner/3.16.3/tools/nunit3-console.exe" \
    001_DralaNia/tests/bin/Debug/net48/DralaNia.Tests.dll 002_BrideVik/tests/bin/Debug/net48/BrideVik.Tests.dll --noresult

#!/usr/bin/env bash
# Starts PelbeTra as its users do, against the gateway stand-in: builds if needed, links a
# pseudo-terminal pair in run/ (COM1 for the program, GW for the stand-in), starts the stand-in
# on this terminal and the program with run/ as its working directory. Arguments: the short
# addresses of the stand-in's ballasts (default 3 5 17).
set -e
cd "$(dirname "$0")"
if [ ! -f src/bin/Debug/net48/PelbeTra.exe ] || [ ! -f stubs/Gateway/bin/Debug/net48/Gateway.exe ]; then
  dotnet build src -v q -nologo
  dotnet build stubs/Gateway -v q -nologo
fi
[ $# -gt 0 ] || set -- 3 5 17
mkdir -p run && cd run
rm -f COM1 GW
socat pty,raw,echo=0,link=COM1 pty,raw,echo=0,link=GW &
socat=$!
while [ ! -e GW ]; do sleep 0.1; done
mono ../stubs/Gateway/bin/Debug/net48/Gateway.exe "$@" <&0 &
gateway=$!
trap 'kill $gateway $socat 2>/dev/null' EXIT
sleep 1
MONO_IOMAP=all mono ../src/bin/Debug/net48/PelbeTra.exe

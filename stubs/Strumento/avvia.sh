#!/usr/bin/env bash
# Starts the program with the STAND-IN instrument (Strumento.vb), since these machines have no
# instrument. socat makes a pseudo-terminal pair: the program's end is linked as /dev/ttyUSB0, so the
# port list shows it, and the stand-in answers on the other end. MONO_CONFIG lets SerialPort open a
# pseudo-terminal (mono-config.sh). What this script starts ends when the program closes.
# Settings for the stand-in: vbatt=VOLTS f0=HZ, e.g. bash stubs/Strumento/avvia.sh f0=3
set -eu
cd "$(dirname "$0")/../.."
dotnet build src -nologo -v q >/dev/null
dotnet build stubs/Strumento -nologo -v q >/dev/null
export MONO_CONFIG=$(bash stubs/Strumento/mono-config.sh)
export MONO_IOMAP=all
lato_strumento=${TMPDIR:-/tmp}/quasano-strumento
socat pty,raw,echo=0,link=/dev/ttyUSB0 pty,raw,echo=0,link="$lato_strumento" &
socat_pid=$!
trap 'kill $socat_pid ${strumento_pid:-} 2>/dev/null || true' EXIT
while [ ! -e "$lato_strumento" ] || [ ! -e /dev/ttyUSB0 ]; do sleep 0.1; done
mono stubs/Strumento/bin/Debug/net48/Strumento.exe "$lato_strumento" "$@" &
strumento_pid=$!
mono src/bin/Debug/net48/Quasano.exe

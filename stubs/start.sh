#!/bin/bash
# Stand-in for the controller's serial line, for a machine with no controller: builds the
# program, the stand-in controller (stubs/Controller) and the modem-line preload
# (stubs/ptyfix.c), starts the stand-in on a scratch copy of stubs/controller.txt behind a
# pseudo-terminal, then runs the program on it, or the command given. The command finds the
# port's path in DALVELIN_PORT and the copy's path in DALVELIN_CONTROLLER.
set -e
root=$(cd "$(dirname "$0")/.." && pwd)
scratch=$(mktemp -d)
dotnet build "$root/src/DalveLin.vbproj" > "$scratch/build.log" || { cat "$scratch/build.log"; exit 1; }
dotnet build "$root/stubs/Controller/Controller.vbproj" > "$scratch/build.log" || { cat "$scratch/build.log"; exit 1; }
gcc -shared -fPIC -o "$scratch/ptyfix.so" "$root/stubs/ptyfix.c" -ldl
cp "$root/stubs/controller.txt" "$scratch/controller.txt"

socat pty,raw,echo=0,link="$scratch/tty" EXEC:"mono $root/stubs/Controller/bin/Debug/net48/Controller.exe $scratch/controller.txt" &
socat_pid=$!
trap 'kill $socat_pid 2>/dev/null; rm -rf "$scratch"' EXIT
while [ ! -e "$scratch/tty" ]; do sleep 0.1; done

export DALVELIN_PORT="$scratch/tty" DALVELIN_CONTROLLER="$scratch/controller.txt"
echo "Stand-in controller ready: type $DALVELIN_PORT as the serial port."
if [ $# -eq 0 ]; then
    set -- mono "$root/src/bin/Debug/net48/DalveLin.exe"
fi
LD_PRELOAD="$scratch/ptyfix.so" "$@"

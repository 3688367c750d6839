#!/usr/bin/env bash
# Stand-in for the flight simulator's installation: lays out stubs/sim (the simulator folder with the aircraft and
# its load manager) and stubs/plans (the simulator's flight plans folder) once in stubs/work, points the simulator's
# registry value at it, and starts the tablet there under Mono. Later starts keep what the tablet wrote.
set -e
here=$(cd "$(dirname "$0")" && pwd)
work="$here/work"
plans="$work/home/Файлы Flight Simulator X"
if [ ! -d "$work" ]; then
  mkdir -p "$work/appdata" "$plans"
  cp -r "$here/sim" "$work/sim"
  cp "$here/plans/"*.PLN "$plans/"
fi
reg="$work/home/.mono/registry/CurrentUser/software/microsoft/microsoft games/flight simulator/10.0"
mkdir -p "$reg"
echo "<values><value name=\"AppPath\" type=\"string\">$work/sim/</value></values>" > "$reg/values.xml"
export XAUTHORITY="${XAUTHORITY:-$HOME/.Xauthority}"
export HOME="$work/home" MONO_IOMAP=all LANG=ru_RU.UTF-8 appdata="$work/appdata"
exec mono "$here/../src/bin/Debug/net48/L1011FlightTabletv11.exe" "$@"

#!/bin/bash
# Stands in for a spectrometer plugged in over a USB-serial adapter: a socat pseudo-terminal pair
# /dev/ttyUSB<n> <-> /tmp/spectrometer<n>, with the simulator (stubs/sim) answering on /tmp/spectrometer<n>.
# The program opens /dev/ttyUSB<n>; run it with LD_PRELOAD=stubs/ptyioctl/libptyioctl.so.
#   stubs/devices.sh start <bim|sdcm2|sdcm3|sdcm4|baskit> <spectrometer number> <n>
#       (state in /tmp/spectrometer<n>.state, kept across starts; output in /tmp/spectrometer<n>.log)
#   stubs/devices.sh stop    (ends, by their recorded pids, all it started)
# Builds nothing: build stubs/sim/SpectrometerSim.vbproj and stubs/ptyioctl/libptyioctl.so first.
here="$(cd "$(dirname "$0")" && pwd)"
pids=/tmp/spectrometer_devices.pids
case "$1" in
start)
    [ $# -eq 4 ] || { echo "usage: $0 start <electronics> <spectrometer number> <n>" >&2; exit 2; }
    log=/tmp/spectrometer$4.log
    socat pty,raw,echo=0,link=/dev/ttyUSB$4 pty,raw,echo=0,link=/tmp/spectrometer$4 </dev/null >"$log" 2>&1 &
    echo $! >> "$pids"
    for _ in $(seq 50); do [ -e /tmp/spectrometer$4 ] && [ -e /dev/ttyUSB$4 ] && break; sleep 0.1; done
    mono "$here/sim/bin/Debug/net48/SpectrometerSim.exe" /tmp/spectrometer$4 "$2" "$3" /tmp/spectrometer$4.state </dev/null >>"$log" 2>&1 &
    echo $! >> "$pids"
    sleep 1 # lets the simulator open its end and warm up before the program probes the port
    ;;
stop)
    [ -f "$pids" ] && while read -r pid; do kill "$pid" 2>/dev/null; done < "$pids"
    rm -f "$pids"
    ;;
*)
    echo "usage: $0 start <electronics> <spectrometer number> <n> | stop" >&2; exit 2 ;;
esac

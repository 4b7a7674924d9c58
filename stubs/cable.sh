#!/bin/sh
# Stand-in for the serial cable and the temperature controller (not the real cable or device):
# a socat pseudo-terminal pair whose program end is <folder>/COM<n> (Mono opens "COM<n>" in the
# working folder) and whose device end <folder>/COM<n>.device is served by the stand-in
# controller (stubs/ControllerStandIn, built by `dotnet build TempController.sln`), plus the
# LD_PRELOAD shim stubs/ptyshim.c that lets Mono's SerialPort open a pty.
#   cable.sh shim <folder>                 build <folder>/ptyshim.so
#   cable.sh start <folder> [n]            build the shim, start what is not running (n: 1)
#   cable.sh stop <folder> [controller]    stop the stand-in, and the cable unless "controller"
# The program itself must run with LD_PRELOAD=<folder>/ptyshim.so.
set -e
stubs=$(cd "$(dirname "$0")" && pwd)
dir=$(cd "$2" && pwd)
port="$dir/COM${3:-1}"

alive() { [ -f "$dir/$1.pid" ] && kill -0 "$(cat "$dir/$1.pid")" 2>/dev/null; }
halt() { if alive "$1"; then kill "$(cat "$dir/$1.pid")"; fi; rm -f "$dir/$1.pid"; }
shim() { [ "$dir/ptyshim.so" -nt "$stubs/ptyshim.c" ] || gcc -shared -fPIC -o "$dir/ptyshim.so" "$stubs/ptyshim.c" -ldl; }
waitfor() { i=0; until eval "$1"; do i=$((i + 1)); [ $i -lt 300 ] || { echo "cable.sh: $2" >&2; exit 1; }; sleep 0.1; done; }

case "$1" in
shim)
    shim
    ;;
start)
    shim
    if ! alive cable; then
        socat pty,raw,echo=0,link="$port" pty,raw,echo=0,link="$port.device" > "$dir/cable.log" 2>&1 &
        echo $! > "$dir/cable.pid"
        waitfor '[ -e "$port" ] && [ -e "$port.device" ]' "no pty pair"
    fi
    if ! alive controller; then
        exe=$(ls -t "$stubs"/ControllerStandIn/bin/*/net48/ControllerStandIn.exe | head -n 1)
        LD_PRELOAD="$dir/ptyshim.so" mono "$exe" "$port.device" > "$dir/controller.log" 2>&1 &
        echo $! > "$dir/controller.pid"
        waitfor 'grep -q ready "$dir/controller.log"' "stand-in controller did not start (see $dir/controller.log)"
    fi
    ;;
stop)
    halt controller
    [ "$3" = controller ] || halt cable
    ;;
*)
    echo "usage: $0 shim|start|stop <folder> [n|controller]" >&2
    exit 2
    ;;
esac

#!/usr/bin/env bash
# Stand-in for the Modbus RTU slave device: socat makes a pseudo-terminal pair for the serial
# line, linked as /dev/ttyUSB9 for the program; on the other end Debian's pymodbus serves slaves
# 1 and 2, whose holding and input registers share one block, so that what the master writes
# comes back in the registers it reads. It also builds ptyioctl.so, which mono preloads.
# Usage: stubs/modbus-device.sh start|stop
set -eu
here=$(cd "$(dirname "$0")" && pwd)
run=${TMPDIR:-/tmp}/ptm-modbus-device
port=/dev/ttyUSB9

stop() {
    for f in "$run"/*.pid; do
        [ -f "$f" ] && kill "$(cat "$f")" 2>/dev/null || true
        rm -f "$f"
    done
}

case "${1:-}" in
start)
    stop
    mkdir -p "$run"
    gcc -shared -fPIC -O2 -o "$here/ptyioctl.so" "$here/ptyioctl.c" -ldl
    socat pty,raw,echo=0,link=$port pty,raw,echo=0,link="$run/device" >"$run/socat.log" 2>&1 &
    echo $! >"$run/socat.pid"
    for _ in $(seq 50); do [ -e "$run/device" ] && [ -e $port ] && break; sleep 0.1; done
    /usr/bin/python3 - "$run/device" >"$run/device.log" 2>&1 <<'PY' &
import sys
from pymodbus.datastore import ModbusSequentialDataBlock, ModbusServerContext, ModbusSlaveContext
from pymodbus.server import StartSerialServer
from pymodbus.transaction import ModbusRtuFramer

def slave():
    block = ModbusSequentialDataBlock(0, [0] * 200)
    return ModbusSlaveContext(hr=block, ir=block)

context = ModbusServerContext(slaves={1: slave(), 2: slave()}, single=False)
StartSerialServer(context=context, framer=ModbusRtuFramer, port=sys.argv[1], baudrate=19200,
                  ignore_missing_slaves=True)
PY
    echo $! >"$run/device.pid"
    sleep 2
    ;;
stop)
    stop
    ;;
*)
    echo "usage: $0 start|stop" >&2
    exit 2
    ;;
esac

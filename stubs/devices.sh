#!/usr/bin/env bash
# Starts and stops the Modbus RTU stand-in devices (stubs/ModbusDevice, settings in stubs/devices.conf).
#   stubs/devices.sh start [settings]  builds the stand-in and out/libptyshim.so, links out/COM<port> to a
#                                      socat pseudo-terminal pair, starts the stand-in on the far end and
#                                      registers its slaves as equipment (ModbusDevice.exe setup)
#   stubs/devices.sh stop              stops the stand-in and socat
#   stubs/devices.sh pause <slave>     that slave stops answering; resume <slave> brings it back
#   stubs/devices.sh status            each slave's stored record count and clock
set -euo pipefail
root="$(cd "$(dirname "$0")/.." && pwd)"; out="$root/out"
case "${1:-}" in
start)
  conf="$(realpath "${2:-$root/stubs/devices.conf}")"
  port=$(grep -oP '^\s*port=\K[0-9]+' "$conf")
  dotnet build "$root/stubs/ModbusDevice/ModbusDevice.vbproj" -nologo -v q >/dev/null
  bash "$0" stop >/dev/null
  socat pty,raw,echo=0,link="$out/COM$port" pty,raw,echo=0,link="$out/COM$port.dev" </dev/null >>"$out/devices.log" 2>&1 &
  echo $! >"$out/devices.socat.pid"
  for _ in $(seq 50); do [ -e "$out/COM$port.dev" ] && break; sleep 0.1; done
  mono "$out/ModbusDevice.exe" setup "$conf" "$out/Data/ITH_1_0"
  nohup mono "$out/ModbusDevice.exe" run "$conf" "$out/COM$port.dev" "$out/ModbusDevice.status" </dev/null >>"$out/devices.log" 2>&1 &
  echo $! >"$out/devices.pid"
  echo "stand-in devices on $out/COM$port (log: $out/devices.log; stubs/devices.sh status)";;
stop)
  for f in devices.pid devices.socat.pid; do
    [ -s "$out/$f" ] && kill "$(cat "$out/$f")" 2>/dev/null || true; rm -f "$out/$f"
  done
  rm -f "$out"/ModbusDevice.stop.*; echo "stand-in devices stopped";;
pause) touch "$out/ModbusDevice.stop.$2";;
resume) rm -f "$out/ModbusDevice.stop.$2";;
status) cat "$out/ModbusDevice.status" 2>/dev/null || echo "no frame answered yet";;
*) sed -n '2,8p' "$0"; exit 2;;
esac

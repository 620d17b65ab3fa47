#!/usr/bin/env bash
# Stand-in for ServiceRestart.bat, the file the program runs (modFunctions.RestartService) from its
# own folder to restart the acquisition service after a settings change. On Windows it goes
# through the service manager; here the service runs under mono-service, so this stops the running
# one (out/service.lock) and starts it again the way the README does, with build/stop-service.sh
# and build/start-service.sh found relative to this file's place in out/. With no service running
# there is nothing to restart. The build copies it into out/ as an executable file.
out="$(cd "$(dirname "$0")" && pwd)"
[ -s "$out/service.lock" ] && kill -0 "$(cat "$out/service.lock")" 2>/dev/null || exit 0
unset DISPLAY LD_PRELOAD          # the service gets its own display and shim, not the program's
{ bash "$out/../build/stop-service.sh"; bash "$out/../build/start-service.sh"; } >>"$out/service.log" 2>&1

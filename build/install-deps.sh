#!/usr/bin/env bash
# Installs the Debian packages the build, the programs and the tests need (run as root).
set -euo pipefail
pkgs=(mono-complete xvfb xauth libgdiplus sqlite3 socat gcc libc6-dev python3-aiosmtpd libx11-dev libxss-dev)
missing=()
for p in "${pkgs[@]}"; do dpkg -s "$p" >/dev/null 2>&1 || missing+=("$p"); done
if [ ${#missing[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${missing[@]}" >/dev/null
fi

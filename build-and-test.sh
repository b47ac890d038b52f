#!/usr/bin/env bash
# Installs what is missing (Mono, Xvfb), builds everything and runs all tests under Xvfb. Each run
# gets its own Mono registry in a temp folder: MONO_REGISTRY_PATH holds HKLM, HOME holds HKCU.
set -euo pipefail
cd "$(dirname "$0")"

missing=""
command -v mono >/dev/null || missing="mono-complete"
command -v xvfb-run >/dev/null || missing="$missing xvfb"
command -v xauth >/dev/null || missing="$missing xauth"
if [ -n "$missing" ]; then
  sudo=""
  [ "$(id -u)" = 0 ] || sudo=sudo
  $sudo apt-get update
  DEBIAN_FRONTEND=noninteractive $sudo apt-get install -y $missing
fi

dotnet build Selravio.slnx

run=$(mktemp -d)
export MONO_IOMAP=all MONO_REGISTRY_PATH="$run/registry"
DOTNET_CLI_HOME="$HOME" HOME="$run/home" xvfb-run -a dotnet test Selravio.slnx --no-build -m:1

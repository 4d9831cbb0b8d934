#!/usr/bin/env bash
# Sets a fresh Debian machine up for this project: Mono (WinForms, Microsoft.VisualBasic), Xvfb.
set -euo pipefail
export DEBIAN_FRONTEND=noninteractive
apt-get update -qq
apt-get install -y -qq mono-complete xvfb >/dev/null

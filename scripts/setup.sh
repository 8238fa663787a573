#!/usr/bin/env bash
# Installs what a new machine lacks to build and run the program: Mono (runs the net48 parts),
# Xvfb and xauth (a display for Windows Forms where there is none), a font with Chinese characters for
# the program's text. Skips what is already there.
set -euo pipefail
missing=()
command -v mono >/dev/null 2>&1 || missing+=(mono-complete)
command -v xvfb-run >/dev/null 2>&1 || missing+=(xvfb)
command -v xauth >/dev/null 2>&1 || missing+=(xauth)
fc-list :lang=zh 2>/dev/null | grep -qi wenquanyi || missing+=(fonts-wqy-microhei)
if [ ${#missing[@]} -gt 0 ]; then
    SUDO=""; [ "$(id -u)" -ne 0 ] && SUDO="sudo"
    $SUDO apt-get update
    DEBIAN_FRONTEND=noninteractive $SUDO apt-get install -y "${missing[@]}"
fi

#!/usr/bin/env bash
# Builds everything and runs the test runner under Xvfb; its last line is "N passed, N failed".
set -e
cd "$(dirname "$0")/.."
bash build.sh
export LANG=ja_JP.UTF-8 MONO_IOMAP=all LD_PRELOAD=$PWD/build/libptyshim.so
xvfb-run -a -s "-screen 0 1280x1024x24" mono build/Tests.exe "$@" 2> >(grep -v -e Gtk-WARNING -e "fallback 'C' locale" >&2)

# Environment the program, its tests and its stand-ins run in (sourced by test.sh and start.sh).
ROOT="$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)"
export LANG=ko_KR.EUC-KR LC_ALL=ko_KR.EUC-KR MONO_IOMAP=all
export LD_LIBRARY_PATH="$ROOT/stubs/native/lib${LD_LIBRARY_PATH:+:$LD_LIBRARY_PATH}"
# a card swiped on the AT970 reader: its track 2 written to this file (PrinterDll's stand-in takes it)
export STUB_MSR_SWIPE="${STUB_MSR_SWIPE:-${TMPDIR:-/tmp}/alrazo-swipe}"
export http_proxy="http://${STUB_HOST:-127.0.0.1}:${STUB_HTTP_PORT:-8080}" no_proxy=
# Xvfb when there is no display
if [ -z "$DISPLAY" ]; then
  export DISPLAY=${STUB_DISPLAY:-:97}
  # an Xvfb whose lock names no running Xvfb is gone: its socket is cleared and a new one started
  grep -qs Xvfb /proc/$(($(cat /tmp/.X${DISPLAY#:}-lock 2>/dev/null)))/cmdline ||
    { rm -f /tmp/.X${DISPLAY#:}-lock /tmp/.X11-unix/X${DISPLAY#:}; setsid Xvfb $DISPLAY -screen 0 800x600x24 >/dev/null 2>&1 & }
  for _ in $(seq 50); do [ -e /tmp/.X11-unix/X${DISPLAY#:} ] && break; sleep 0.2; done
fi

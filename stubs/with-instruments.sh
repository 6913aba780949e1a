#!/usr/bin/env bash
# Runs a command with the instrument stand-ins present (stubs/Instruments, one process for the
# GRF-1300 on /dev/ttyUSB0, the GSP-730 on /dev/ttyUSB1 and the USG on /dev/ttyUSB2), each port a
# socat pseudo-terminal pair. It builds the solution first, runs in a private mount namespace in
# which the machine's own UARTs (/dev/ttyS*) are hidden, starts the CUPS PDF printer when no cupsd
# runs, and an Xvfb when DISPLAY is unset.
# Usage: bash stubs/with-instruments.sh COMMAND [ARGS...]
set -eu
root=$(cd "$(dirname "$0")/.." && pwd)
if [ "${INSTRUMENTS_NS:-}" != 1 ]; then
  log=$(mktemp)
  dotnet build "$root/PrimaryRF.slnx" -nologo >"$log" 2>&1 || { cat "$log" >&2; rm -f "$log"; exit 1; }
  rm -f "$log"
  exec env INSTRUMENTS_NS=1 unshare -m --propagation private bash "$0" "$@"
fi
for t in /dev/ttyS*; do [ -e "$t" ] && mount --bind /dev/null "$t"; done
work=$(mktemp -d)
pids=()
cleanup() {
  for ((i = ${#pids[@]} - 1; i >= 0; i--)); do kill "${pids[i]}" 2>/dev/null || true; wait "${pids[i]}" 2>/dev/null || true; done
  rm -f /dev/ttyUSB0 /dev/ttyUSB1 /dev/ttyUSB2
  rm -rf "$work"
}
trap cleanup EXIT
# Mono sets the DTR/RTS lines on open, which a pseudo-terminal lacks; this copy of the machine's
# Mono config sends that one call to isatty instead.
sed 's#</configuration>#<dllmap dll="MonoPosixHelper"><dllentry dll="libc.so.6" name="set_signal" target="isatty"/></dllmap>\n<dllmap dll="MonoPosixHelper" target="$mono_libdir/libMonoPosixHelper.so" os="!windows" />\n</configuration>#' \
  /etc/mono/config > "$work/mono-config"
export MONO_CONFIG="$work/mono-config" MONO_IOMAP=all
if [ -x /usr/sbin/cupsd ] && [ "$(lpstat -r 2>/dev/null)" != "scheduler is running" ]; then
  /usr/sbin/cupsd
  for i in $(seq 50); do [ "$(lpstat -r 2>/dev/null)" = "scheduler is running" ] && break; sleep 0.1; done
fi
lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd -E 2>/dev/null || true
lpadmin -d PDF 2>/dev/null || true
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1024x768x24 >/dev/null 2>&1 &
  pids+=($!)
  export DISPLAY=:97
fi
for i in 0 1 2; do
  socat pty,raw,echo=0,link=/dev/ttyUSB$i pty,raw,echo=0,link="$work/instrument$i" &
  pids+=($!)
done
for i in $(seq 100); do
  [ -e /dev/ttyUSB0 ] && [ -e /dev/ttyUSB1 ] && [ -e /dev/ttyUSB2 ] && [ -e "$work/instrument2" ] && break
  sleep 0.1
done
mono "$root/stubs/Instruments/bin/Debug/net48/Instruments.exe" "$work/instrument0" "$work/instrument1" "$work/instrument2" "$work/ready" &
pids+=($!)
for i in $(seq 100); do [ -e "$work/ready" ] && break; sleep 0.1; done
[ -e "$work/ready" ] || { echo "with-instruments: the stand-in did not start" >&2; exit 1; }
"$@"

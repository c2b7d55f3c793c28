#!/bin/sh
# Stand-in for the WinLIRC server, which runs on Windows only: Debian's lircd speaks the same
# protocol on WinLIRC's port 8765 of this machine, and irsend makes it send key presses.
#   sh stubs/winlirc.sh start             starts it in the background
#   sh stubs/winlirc.sh press KEY [N]     one press of KEY (a button of remote.conf), N lines a 100 ms apart
#   sh stubs/winlirc.sh stop
here=$(dirname "$0")
dir=${TMPDIR:-/tmp}/winlirc
case "$1" in
start)
  mkdir -p "$dir"
  lircd --nodaemon --driver=file --device=/dev/null --listen=127.0.0.1:8765 --allow-simulate \
    --output="$dir/socket" --pidfile="$dir/pid" --logfile="$dir/log" "$here/remote.conf" &
  ;;
press)
  code=$(awk -v key="$2" '$1 == key { print $2 }' "$here/remote.conf")
  i=0
  while [ $i -lt "${3:-1}" ]; do
    irsend -d "$dir/socket" SIMULATE "$(printf '%016x %02x %s myremote' "$code" $i "$2")"
    i=$((i + 1))
    sleep 0.1
  done
  ;;
stop)
  kill "$(cat "$dir/pid")"
  ;;
esac

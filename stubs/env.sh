# The environment in which SAM Terminal runs here, sourced by start.sh and test.sh: the build, the
# WINDOWS-1252 locale, the pty shim (stubs/ptyshim.c) and the SAM unit stand-ins (stubs/SamUnit)
# in a private network namespace. Serial lines are pseudo-terminals made by socat under $SAMTTY.
SAMTTY=/tmp/samterm

build_all() {
  dotnet build -nologo -v q tests/SAMTERMINAL.Tests.vbproj
  dotnet build -nologo -v q stubs/SamUnit/SamUnit.vbproj
  mkdir -p stubs/bin
  gcc -shared -fPIC -O2 -o stubs/bin/ptyshim.so stubs/ptyshim.c -ldl
  if ! locale -a 2>/dev/null | grep -qi '^en_US.windows1252$'; then
    zcat /usr/share/i18n/charmaps/CP1252.gz | sed 's/^<code_set_name> CP1252/<code_set_name> WINDOWS-1252/' > /tmp/W1252
    localedef -i en_US -f /tmp/W1252 en_US.WINDOWS-1252 2>/dev/null || true
  fi
}

# Re-runs the calling script inside a private network namespace (root), with loopback up.
enter_netns() {
  if [ "${SAMTERM_NETNS:-}" != 1 ]; then
    exec unshare -n env SAMTERM_NETNS=1 "$@"
  fi
  ip link set lo up
}

# unit ADDRESS SERIALPORT OPTIONS...: one stand-in; with SERIALPORT, its serial line is the pty
# $SAMTTY/ttyUNIT<n>, which socat joins to the stand-in. A process that holds the pty open (and
# reads nothing) keeps the line up while the program closes and opens its port, like a cable.
unit() {
  local ip=$1 serial=$2; shift 2
  local tty="$SAMTTY/ttyUNIT${ip##*.}"
  mono stubs/SamUnit/bin/Debug/net48/SamUnit.exe --ip "$ip" --serial "$serial" --image "$SAMTTY/unit-$ip.bin" "$@" > "$SAMTTY/unit-$ip.log" 2>&1 &
  UNIT_PIDS="${UNIT_PIDS:-} $!"
  if [ "$serial" != 0 ]; then
    rm -f "$tty"
    socat PTY,link="$tty",raw,echo=0 TCP:127.0.0.1:"$serial",retry=100,interval=0.1 >/dev/null 2>&1 &
    UNIT_PIDS="$UNIT_PIDS $!"
    for i in $(seq 100); do [ -e "$tty" ] && break; sleep 0.1; done
    sleep infinity < "$tty" &
    UNIT_PIDS="$UNIT_PIDS $!"
  fi
}

start_units() {
  mkdir -p "$SAMTTY"
  unit 127.0.0.2 7002 --model EC21 --radio LTE --imei 356938035643802
  unit 127.0.0.3 7003 --model HE910-EUD --radio WCDMA --imei 356938035643803 --user admin --password secret
  unit 127.0.0.4 0 --model EC21 --radio WCDMA --imei 356938035643804 --reg 5
  unit 127.0.0.5 0 --model BG96 --radio LTE --imei 356938035643805
}

stop_units() {
  for pid in $UNIT_PIDS; do kill "$pid" 2>/dev/null || true; done
  true
}

export LANG=en_US.WINDOWS-1252 MONO_IOMAP=all

#!/usr/bin/env bash
# Stand-in servers on this machine, to try DALROTO and BeamWare II by hand: the device simulator
# (stubs/DeviceSimulator), an RS-485 line (a socat pty pair), the firmware FTP server
# (ftp_server.py, python3-pyftpdlib) and an SMTP sink (python3-aiosmtpd, mail kept as a maildir).
#   stubs/servers/servers.sh start [devices.cfg]   |   stubs/servers/servers.sh stop
# State, logs, FTP root and mail live in $DALROTO_STUBS (default /tmp/dalroto-stubs). The program's
# end of the RS-485 line is $DALROTO_COM (default /dev/ttyUSB485, a pty, named so that Mono's
# SerialPort.GetPortNames lists it; run the program with LD_PRELOAD=stubs/ptyshim/bin/libptyshim.so
# so that Mono's SerialPort can open it).
set -euo pipefail
cd "$(dirname "$0")/../.."
run="${DALROTO_STUBS:-/tmp/dalroto-stubs}"
ftp_port="${DALROTO_FTP_PORT:-21}"
smtp_port="${DALROTO_SMTP_PORT:-25}"
com="${DALROTO_COM:-/dev/ttyUSB485}"

stop() {
  for name in simulator ftp smtp socat; do
    if [ -f "$run/$name.pid" ]; then
      kill "$(cat "$run/$name.pid")" 2>/dev/null || true
      rm -f "$run/$name.pid"
    fi
  done
}

start() {
  if ! command -v socat >/dev/null || ! /usr/bin/python3 -c 'import pyftpdlib, aiosmtpd' 2>/dev/null; then
    apt-get install -y socat python3-pyftpdlib python3-aiosmtpd >/dev/null
  fi
  dotnet build stubs/DeviceSimulator >/dev/null
  mkdir -p "$run"
  socat pty,raw,echo=0,link="$com" pty,raw,echo=0,link="$run/rs485" >"$run/socat.log" 2>&1 &
  echo $! >"$run/socat.pid"
  for _ in $(seq 50); do [ -e "$run/rs485" ] && break; sleep 0.1; done
  mono stubs/DeviceSimulator/bin/Debug/net48/DeviceSimulator.exe "${1:-stubs/DeviceSimulator/devices.cfg}" \
    --serial "$run/rs485" >"$run/simulator.log" 2>&1 &
  echo $! >"$run/simulator.pid"
  /usr/bin/python3 stubs/servers/ftp_server.py --root "$run/ftp" --port "$ftp_port" >"$run/ftp.log" 2>&1 &
  echo $! >"$run/ftp.pid"
  /usr/bin/python3 -m aiosmtpd -n -l "127.0.0.1:$smtp_port" -c aiosmtpd.handlers.Mailbox "$run/mail" >"$run/smtp.log" 2>&1 &
  echo $! >"$run/smtp.pid"
  sleep 2
  cat "$run/simulator.log"
  echo "FTP ftp://127.0.0.1:$ftp_port/Software/DALROTO/, SMTP 127.0.0.1:$smtp_port (mail in $run/mail/new), RS-485 line $com"
}

case "${1:-}" in
  start) stop; start "${2:-}" ;;
  stop) stop ;;
  *) echo "usage: $0 start [devices.cfg] | stop" >&2; exit 2 ;;
esac

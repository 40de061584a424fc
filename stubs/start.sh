#!/usr/bin/env bash
# Starts the stand-in servers on this machine (see README):
#  - WebServer (VB, port 80): the league's laps.php and the update folder stubs/updates/
#  - Debian's pyftpdlib (port 21): the FTP server, root $FTPROOT, with the program's user and password
# The program's host names point at 127.0.0.1 by a line each in /etc/hosts.
set -e
cd "$(dirname "$0")"
for h in www.server-a.example www.server-b.example www.racing-league.example www.updates.example ftp.example; do
  grep -q "[[:space:]]$h\$" /etc/hosts || echo "127.0.0.1 $h" >> /etc/hosts
done
cp ../002_ZENMETOR/src/bin/Debug/net48/ZENMETOR.exe updates/ 2>/dev/null || true
if ! (exec 3<>/dev/tcp/127.0.0.1/80) 2>/dev/null; then
  dotnet build -nologo -v q WebServer >/dev/null
  nohup mono WebServer/bin/Debug/net48/WebServer.exe "$PWD" >/dev/null 2>&1 &
fi
FTPROOT=${FTPROOT:-/tmp/zenmetor-ftp}
mkdir -p "$FTPROOT/$(date +%Y)/Wochenevents" "$FTPROOT/$(date +%Y)/Spontanevents"
if ! (exec 3<>/dev/tcp/127.0.0.1/21) 2>/dev/null; then
  nohup /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -w -d "$FTPROOT" -u ftpuser -P '<FTP_PASSWORD>' >/dev/null 2>&1 &
fi
for port in 80 21; do
  for i in $(seq 50); do (exec 3<>/dev/tcp/127.0.0.1/$port) 2>/dev/null && break; sleep 0.2; done
done

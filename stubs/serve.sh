#!/usr/bin/env bash
# Starts the servers that EvneLor's bars reach in a run or a test: the web stand-in (stubs/WebStub)
# on 127.0.0.1:${WEB_PORT:-8080}, and Debian's dovecot-pop3d on 127.0.0.1:110 with the mailbox of
# stubs/dovecot (user reader, password secret). Run as root; a second run restarts both.
set -euo pipefail
stubs="$(cd "$(dirname "$0")" && pwd)"
run="${EVNELOR_RUN:-/tmp/evnelor-servers}"
port="${WEB_PORT:-8080}"

[ -f "$run/web.pid" ] && kill "$(cat "$run/web.pid")" 2>/dev/null || true
[ -f "$run/dovecot.conf" ] && dovecot -c "$run/dovecot.conf" stop 2>/dev/null || true
# Debian may have started its own dovecot on install; it would hold port 110.
dovecot stop 2>/dev/null || true
sleep 1
rm -rf "$run"
mkdir -p "$run/base" "$run/state" "$run/home/reader/Maildir/cur" "$run/home/reader/Maildir/tmp"
cp -r "$stubs/dovecot/mail/new" "$run/home/reader/Maildir/"
cp "$stubs/dovecot/passwd" "$run/passwd"
sed "s#RUN#$run#g" "$stubs/dovecot/dovecot.conf" > "$run/dovecot.conf"
chown -R dovecot:dovecot "$run/home"
dovecot -c "$run/dovecot.conf"

dotnet build -v q "$stubs/WebStub/WebStub.vbproj" > "$run/webstub-build.log"
nohup mono "$stubs/WebStub/bin/Debug/net48/WebStub.exe" "$port" "$stubs/web" > "$run/web.log" 2>&1 &
echo $! > "$run/web.pid"
for _ in $(seq 50); do
  (exec 3<>/dev/tcp/127.0.0.1/"$port") 2>/dev/null && (exec 3<>/dev/tcp/127.0.0.1/110) 2>/dev/null && exit 0
  sleep 0.2
done
echo "servers did not start; see $run" >&2
exit 1

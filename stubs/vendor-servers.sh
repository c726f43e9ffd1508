#!/usr/bin/env bash
# Starts or stops the stand-in for the vendor's servers (stubs/VendorServers), on this machine only:
# the SmartEye API and SmartEyeServer (http://localhost:8780), the sign-in (http://localhost:8781)
# and the FTPS upload server (ftp.example:990). `start` builds it if needed, makes (once) a
# certificate for ftp.example that Mono trusts, maps ftp.example to 127.0.0.1 in /etc/hosts, starts
# it in the background (pid, log and received files in $VENDOR_STATE, default /tmp/vendor-servers)
# and waits until every port answers. Settings: VENDOR_LOGIN (the login the sign-in signs in, default "several"),
# VENDOR_TOKEN_LIFETIME (seconds, overrides seed.xml).
cd "$(dirname "$0")/.."
state=${VENDOR_STATE:-/tmp/vendor-servers}
pidfile=$state/vendor-servers.pid
exe=stubs/VendorServers/bin/Debug/VendorServers.exe
stop() {
  [ -f "$pidfile" ] && kill "$(cat "$pidfile")" 2>/dev/null
  rm -f "$pidfile"
}
case "$1" in
start)
  stop
  mkdir -p "$state"
  if [ ! -f "$exe" ] || [ -n "$(find stubs/VendorServers LorreZo.SmartEye.Shared/src LorreZo.SmartEye.SmartEyeServer/src -type f -newer "$exe" -not -path '*/obj/*' -not -path '*/bin/*')" ]; then
    dotnet build stubs/VendorServers/VendorServers.vbproj -nologo -v q || exit 1
  fi
  # One certificate for the machine (not per state folder), trusted by Mono through the system store.
  cert=/var/lib/smarteye-vendor-servers/ftp.example trusted=/usr/local/share/ca-certificates/smarteye-ftp.example.crt
  if [ ! -f "$cert.pfx" ] || ! cmp -s "$cert.crt" "$trusted"; then
    mkdir -p "$(dirname "$cert")"
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 -subj /CN=ftp.example -addext subjectAltName=DNS:ftp.example \
      -keyout "$cert.key" -out "$cert.crt" 2>/dev/null || exit 1
    openssl pkcs12 -export -in "$cert.crt" -inkey "$cert.key" -out "$cert.pfx" -passout pass: \
      -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1 || exit 1
    cp "$cert.crt" "$trusted" && update-ca-certificates >/dev/null 2>&1 && cert-sync --quiet /etc/ssl/certs/ca-certificates.crt || exit 1
  fi
  grep -qE '^127\.0\.0\.1[[:space:]].*\bftp\.example\b' /etc/hosts || echo "127.0.0.1 ftp.example" >> /etc/hosts
  VENDOR_CERT=$cert.pfx MONO_IOMAP=all nohup mono "$exe" > "$state/vendor-servers.log" 2>&1 &
  echo $! > "$pidfile"
  for i in $(seq 1 60); do
    if grep -q "ready" "$state/vendor-servers.log" && (exec 3<>/dev/tcp/127.0.0.1/8780) 2>/dev/null && (exec 3<>/dev/tcp/127.0.0.1/8781) 2>/dev/null && (exec 3<>/dev/tcp/127.0.0.1/990) 2>/dev/null; then
      echo "vendor stand-in running (pid $(cat "$pidfile"), log $state/vendor-servers.log)"; exit 0
    fi
    kill -0 "$(cat "$pidfile")" 2>/dev/null || break
    sleep 0.5
  done
  echo "vendor stand-in did not start; its log:"; cat "$state/vendor-servers.log"; stop; exit 1 ;;
stop) stop ;;
*) echo "usage: $0 start|stop"; exit 2 ;;
esac

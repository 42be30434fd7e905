#!/bin/bash
# Sets up the stand-in for the remotes and update server at https://remotes.example/serverapp/
# and starts it (see README.md beside this file). Run as root; safe to run again.
#   setup.sh [folder] [newest version] [download page URL]
# folder (default /tmp/remotes-server) gets the test CA, the server certificate, remotes/,
# server.log and server.pid.
set -euo pipefail

DIR="${1:-/tmp/remotes-server}"
VERSION="${2:-1.0.0}"
DOWNLOAD_URL="${3:-https://remotes.example/download/}"
HOST=remotes.example
HERE="$(cd "$(dirname "$0")" && pwd)"
mkdir -p "$DIR/remotes"
cd "$DIR"

# 1. The host name points at this machine.
grep -qw "$HOST" /etc/hosts || echo "127.0.0.1 $HOST" >> /etc/hosts

# 2. A test CA, and a server certificate it signs for CN and SAN remotes.example.
if [ ! -f ca.crt ] || [ ! -f ca.key ]; then
    openssl req -x509 -newkey rsa:2048 -nodes -days 3650 \
        -keyout ca.key -out ca.crt -subj "/CN=Remotes Example Test CA" \
        -addext "basicConstraints=critical,CA:TRUE" -addext "keyUsage=critical,keyCertSign,cRLSign"
    rm -f server.crt
fi
if [ ! -f server.crt ] || [ ! -f server.key ]; then
    openssl req -newkey rsa:2048 -nodes -keyout server.key -out server.csr -subj "/CN=$HOST"
    printf "subjectAltName=DNS:%s\nbasicConstraints=CA:FALSE\nkeyUsage=digitalSignature,keyEncipherment\nextendedKeyUsage=serverAuth\n" "$HOST" > server.ext
    openssl x509 -req -in server.csr -CA ca.crt -CAkey ca.key -CAcreateserial -days 825 \
        -extfile server.ext -out server.crt
    rm -f server.pfx
fi

# 3. PFX for the server, no password. Mono 6.8 cannot read OpenSSL 3's default AES/PBKDF2
#    PKCS#12, so the older SHA1-3DES scheme is asked for.
if [ ! -f server.pfx ]; then
    openssl pkcs12 -export -inkey server.key -in server.crt -certfile ca.crt -out server.pfx \
        -passout pass: -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1
fi

# 4. The system and Mono trust the test CA. update-ca-certificates rebuilds
#    /etc/ssl/certs/ca-certificates.crt; cert-sync copies that bundle into Mono's store
#    (/usr/share/.mono/certs and new-certs), which Mono's HttpWebRequest checks against.
command -v update-ca-certificates >/dev/null || apt-get install -y ca-certificates
cp ca.crt /usr/local/share/ca-certificates/remotes-example-test-ca.crt
update-ca-certificates
cert-sync /etc/ssl/certs/ca-certificates.crt

# 5. Build and start the server on port 443, first stopping the one this script started last time.
dotnet build "$HERE/RemotesServer.vbproj" -c Release -o "$DIR/bin" -nologo -v q
if [ -f server.pid ] && grep -q RemotesServer.exe "/proc/$(cat server.pid)/cmdline" 2>/dev/null; then
    kill "$(cat server.pid)"
    sleep 1
fi
nohup mono "$DIR/bin/RemotesServer.exe" "$DIR/remotes" "$VERSION" "$DOWNLOAD_URL" "$DIR/server.pfx" "" 443 \
    > server.log 2>&1 < /dev/null &
echo $! > server.pid
for i in $(seq 1 50); do
    grep -q "Listening" server.log && break
    sleep 0.2
done
cat server.log
echo "Remotes server running as pid $(cat server.pid); stop it with: kill \$(cat $DIR/server.pid)"

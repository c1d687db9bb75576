#!/usr/bin/env bash
# Builds WeBup and its tests, starts the display and the local servers that the tests use
# (PHP web site, FTP/FTPS, SFTP, MariaDB, the stand-in update site), runs all tests and stops what it started.
# Run as root (it adds a user "webup" for the FTP and SFTP logins and a line to /etc/hosts).
set -u
cd "$(dirname "$0")/.."
ROOT=$PWD
WORK=$(mktemp -d /tmp/webup-test.XXXXXX)
chmod 755 "$WORK"
export MONO_IOMAP=all
pids=()
cleanup() {
    kill "${pids[@]}" 2>/dev/null
    [ -n "${MARIADB_STARTED:-}" ] && service mariadb stop >/dev/null 2>&1
    sed -i '/www\.vendor-site\.example/d' /etc/hosts
    rm -rf "$WORK"
}
trap cleanup EXIT

dotnet build tests/WeBup.Tests.vbproj -o "$WORK/bin" -nologo -v q || exit 1
dotnet build stubs/AutoUpdate/AutoUpdate.vbproj -o "$WORK/autoupdate" -nologo -v q || exit 1

# display, with a window manager (minimising needs one)
Xvfb :7 -screen 0 1280x1024x24 >/dev/null 2>&1 & pids+=($!)
export DISPLAY=:7
sleep 1; openbox >/dev/null 2>&1 & pids+=($!)

# the web sites: one folder, served over HTTP (PHP), FTP/FTPS and SFTP with one login
id webup >/dev/null 2>&1 || useradd -M -d / -s /bin/bash webup
echo 'webup:webup-pass' | chpasswd
mkdir -p "$WORK/www" && chmod 777 "$WORK/www"
php -S 127.0.0.1:8080 -t "$WORK/www" >"$WORK/php.log" 2>&1 & pids+=($!)
openssl req -x509 -newkey rsa:2048 -nodes -days 2 -subj /CN=127.0.0.1 -addext subjectAltName=IP:127.0.0.1 \
    -keyout "$WORK/ftp.key" -out "$WORK/ftp.pem" 2>/dev/null
service vsftpd stop >/dev/null 2>&1 # a packaged vsftpd on port 21 would stand in the way
mkdir -p /var/run/vsftpd/empty
vsftpd "$ROOT/tests/vsftpd.conf" -orsa_cert_file="$WORK/ftp.pem" -orsa_private_key_file="$WORK/ftp.key" & pids+=($!)
# FTPS sites on port 2121, where TLS is required for the login and the data
vsftpd "$ROOT/tests/vsftpd.conf" -orsa_cert_file="$WORK/ftp.pem" -orsa_private_key_file="$WORK/ftp.key" -olisten_port=2121 \
    -oforce_local_logins_ssl=YES -oforce_local_data_ssl=YES -opasv_min_port=30101 -opasv_max_port=30200 & pids+=($!)
mkdir -p /run/sshd && ssh-keygen -A >/dev/null
/usr/sbin/sshd -D -f "$ROOT/tests/sshd_config" & pids+=($!)
if ! mysqladmin ping >/dev/null 2>&1; then service mariadb start >/dev/null && MARIADB_STARTED=1; fi
mysql -e "CREATE DATABASE IF NOT EXISTS webup_site; CREATE USER IF NOT EXISTS 'webup'@'localhost' IDENTIFIED BY 'webup-db';
    GRANT ALL ON webup_site.* TO 'webup'@'localhost'; CREATE TABLE IF NOT EXISTS webup_site.pages (id INT PRIMARY KEY, title VARCHAR(50));
    REPLACE INTO webup_site.pages VALUES (1, 'home');" || exit 1

# the maker's update site, stood in for by stubs/site on port 80
cp -r stubs/site "$WORK/site" && cp "$WORK/autoupdate/AutoUpdate.exe" "$WORK/site/updates/webup/"
/usr/bin/python3 -m http.server 80 --bind 127.0.0.1 --directory "$WORK/site" >/dev/null 2>&1 & pids+=($!)
echo '127.0.0.1 www.vendor-site.example' >> /etc/hosts

# the test runner beside the tests, so that the program's folder (Application.StartupPath) is theirs
cp ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/* "$WORK/bin/"
# the tests' own user folder, trusting the FTPS server's certificate
export HOME="$WORK/home" WEBUP_WWW="$WORK/www" WEBUP_SITE="$WORK/site"
mkdir -p "$HOME" && cert-sync --quiet --user "$WORK/ftp.pem"
sleep 2

cd "$WORK/bin"
mono xunit.console.exe WeBup.Tests.dll -noshadow "$@" | tee "$WORK/xunit.log"
rc=${PIPESTATUS[0]}
awk -F'[:,] *' '/Total:/ {print $2 - $4 - $6 " passed, " $4 + $6 " failed"}' "$WORK/xunit.log"
exit $rc

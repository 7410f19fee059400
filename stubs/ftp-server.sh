#!/bin/sh
# Stand-in for the host ftp.server.example: makes this machine the FTP server the program uploads to.
# Debian's pure-ftpd (installed by .ci/run or by hand), anonymous only; the uploads land in the home
# folder of the system account ftp. Run as root.
set -e
getent passwd ftp >/dev/null || useradd --system --home-dir /srv/ftp --shell /usr/sbin/nologin ftp
home=$(getent passwd ftp | cut -d: -f6)
mkdir -p "$home"
chown ftp "$home"
grep -q 'ftp\.server\.example' /etc/hosts || echo '127.0.0.1 ftp.server.example' >> /etc/hosts
pidof pure-ftpd >/dev/null || pure-ftpd -e -B

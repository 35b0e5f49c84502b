#!/bin/bash
# Starts the update server that the param AP7Host names (127.0.0.1:2121 in DAT/BKSQL.sql): Debian's
# FTP server pyftpdlib (package python3-pyftpdlib), on 127.0.0.1, serving the folder FTP/ here (or
# $VELROREN_FTPDIR) with the folders the program reads: AP7 (the AP7 programs), BK35 (the BK35
# modules) and the top folder (the services); the cloud backup makes its own folder there. It
# accepts the login that the program sends (bmUpd, fmLoadAP), with write access for the backup.
# VELROREN_FTPPORT chooses the port (default 2121).
set -euo pipefail
cd "$(dirname "$0")"
dir="${VELROREN_FTPDIR:-$PWD/FTP}"
mkdir -p "$dir/AP7" "$dir/BK35"
exec /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p "${VELROREN_FTPPORT:-2121}" -d "$dir" \
    -u '<ftp-user>' -P '<ftp-password>' -w

#!/usr/bin/env bash
# Installs what the suite needs from Debian's packages: Mono (runs the net48 build), Xvfb with the openbox window manager and xdotool, MariaDB (behind the SQL Server stand-in),
# Python (its smtpd module is the local SMTP sink), ImageMagick (screenshots), CUPS with a PDF printer (printing and previews).
set -euo pipefail
need=()
command -v mono >/dev/null || need+=(mono-complete)
command -v xvfb-run >/dev/null || need+=(xvfb xauth)
command -v openbox >/dev/null || need+=(openbox)
command -v xdotool >/dev/null || need+=(xdotool)
command -v mariadbd >/dev/null || need+=(mariadb-server mariadb-client)
[ -x /usr/bin/python3 ] || need+=(python3)
command -v import >/dev/null || need+=(imagemagick)
command -v cupsd >/dev/null || need+=(cups printer-driver-cups-pdf)
if [ ${#need[@]} -gt 0 ]; then
  export DEBIAN_FRONTEND=noninteractive
  apt-get update -qq
  apt-get install -y -qq "${need[@]}" >/dev/null
fi

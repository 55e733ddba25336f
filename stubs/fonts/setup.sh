#!/usr/bin/env bash
# Stand-in for the Windows font "Microsoft Sans Serif": installs Debian's fonts-liberation2 and the
# fontconfig alias beside this script, so Mono lays forms out at their designed size. Run as root;
# safe to run again.
set -euo pipefail
DEBIAN_FRONTEND=noninteractive apt-get install -y -qq --no-install-recommends fonts-liberation2 fontconfig >/dev/null
cp "$(dirname "$0")/30-ms-sans-serif.conf" /etc/fonts/conf.d/
fc-cache -f >/dev/null

#!/bin/bash
# Installs what this machine lacks to build, run and test the program under Mono (Debian).
set -e
need=""
for p in mono-complete gcc xvfb xauth fonts-ipafont-gothic; do
    dpkg -s "$p" >/dev/null 2>&1 || need="$need $p"
done
if [ -n "$need" ]; then
    apt-get update >/dev/null
    DEBIAN_FRONTEND=noninteractive apt-get install -y --no-install-recommends $need >/dev/null
fi

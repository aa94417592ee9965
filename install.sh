#!/usr/bin/env bash
# Installs what building, running and testing need besides the .NET SDK: Mono, the web host,
# and a virtual display for the forms.
set -eu
export DEBIAN_FRONTEND=noninteractive
apt-get update
apt-get install -y mono-devel mono-fastcgi-server4 nginx-light xvfb xauth xdotool curl

#!/usr/bin/env bash
# Installs what the screen needs: Mono, its FastCGI host, nginx, PostgreSQL, and jQuery from npm.
set -euo pipefail
cd "$(dirname "$0")/.."
apt-get update -qq
DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-devel mono-fastcgi-server4 nginx-light postgresql >/dev/null
(cd src && npm install --no-audit --no-fund --silent)

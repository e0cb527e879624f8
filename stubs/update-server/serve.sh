#!/bin/sh
# Stand-in for the Cydanor update server (https://downloads.example/, https://updates.example/):
# serves the folder filled by fill.py over HTTP on 127.0.0.1.
# Usage: serve.sh [port] [folder]; the programs' setting Serveradresse is then http://127.0.0.1:<port>/
exec python3 -m http.server "${1:-8765}" --bind 127.0.0.1 --directory "${2:-/tmp/cydanor/update-server}"

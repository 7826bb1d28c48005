#!/bin/sh
# Stand-in for the maker's update server: serves stubs/update-server/ (version.txt, and a
# docwatcher_setup.exe once one is copied there) over HTTP on 127.0.0.1, port $1 (default 8765).
cd "$(dirname "$0")/update-server" && exec python3 -m http.server "${1:-8765}" --bind 127.0.0.1

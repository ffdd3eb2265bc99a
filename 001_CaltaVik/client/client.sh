#!/usr/bin/env bash
# Starts the client shell (bin/Client/Client.exe, settings in nusql.cfg beside it) under Mono, in
# the folder setup.sh prepares.
set -e
. "$(dirname "$0")/setup.sh"
exec mono Client.exe "$@"

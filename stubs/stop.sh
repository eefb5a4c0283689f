#!/usr/bin/env bash
# Stops what stubs/start.sh started, by the process ids it kept in .state/.
cd "$(dirname "$0")/.."
for name in nginx mono samba; do
    [ -f .state/$name.pid ] && kill "$(cat .state/$name.pid)" 2> /dev/null
    rm -f .state/$name.pid
done
exit 0

#!/bin/sh
# Stand-in for a GPS receiver on a serial port: makes a pseudo-terminal pair with socat, links
# the program's end at PORT and writes the NMEA sentences of TRACK to the other end, line by
# line, over and over, twenty lines a second: more than the program reads in a tick, so that a
# tick never waits for a line. socat ends when the program closes the port, so the loop makes
# the pair anew for its next open.
# Usage: gpsfeed.sh PORT TRACK
if [ "$1" = --zeilen ]; then
    while :; do
        while read -r s; do printf '%s\r\n' "$s"; sleep 0.05; done < "$2"
    done
fi
while :; do
    socat PTY,link="$1",raw,echo=0,wait-slave EXEC:"$0 --zeilen $2"
done

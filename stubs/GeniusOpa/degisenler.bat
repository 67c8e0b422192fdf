#!/bin/sh
# Stand-in for the Genius OPA batch that sends the changes named in degisenler.ini to the registers:
# it records the run in AKTARIM.LOG.
echo "$(date "+%Y-%m-%d %H:%M:%S") degisenler.ini: $(grep -c "= [12]" degisenler.ini) aktarim" >> AKTARIM.LOG

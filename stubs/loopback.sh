#!/usr/bin/env bash
# Stand-in for a serial device: a loopback pseudo-terminal at /dev/ttyUSB0 that sends back what
# is written to it. It has no modem lines. Runs until stopped.
exec socat PTY,link=/dev/ttyUSB0,raw,echo=0 PIPE

#!/usr/bin/env bash
# Starts the program with the controller stand-in (stubs/Device): the device answers on the
# serial line /dev/ttyUSB0 (a socat pty pair) and on loopback port $HGM_USB_PORT for USB.
# Builds first when the build output is missing. Needs a display (DISPLAY, e.g. under Xvfb).
set -e
cd "$(dirname "$0")"
out=src/bin/Debug/net48
[ -f $out/HGM7X00.exe ] || dotnet build src -nologo -v q
[ -f stubs/Device/bin/Debug/net48/Device.exe ] || dotnet build stubs/Device -nologo -v q
[ -f stubs/ptyshim.so ] || gcc -shared -fPIC -o stubs/ptyshim.so stubs/ptyshim.c -ldl
export HGM_USB_PORT=${HGM_USB_PORT:-5020} MONO_IOMAP=all
socat pty,raw,echo=0,link=/dev/ttyUSB0 pty,raw,echo=0,link=/tmp/hgm-device & socat_pid=$!
sleep 1
mono stubs/Device/bin/Debug/net48/Device.exe "${HGM_DEVICE_DATA:-stubs/hgm7210.txt}" --serial /tmp/hgm-device --usb "$HGM_USB_PORT" > "${HGM_DEVICE_LOG:-/tmp/hgm-device.log}" 2>&1 & device_pid=$!
trap 'kill $device_pid $socat_pid 2>/dev/null' EXIT
sleep 1
cd $out
LD_PRELOAD="$OLDPWD/stubs/ptyshim.so" mono HGM7X00.exe

#!/usr/bin/env bash
# Builds the program, the device stand-in and the tests, starts what the tests talk to (the device
# stand-in on a socat pty pair and on loopback for USB, the update page, a display when none is
# set) and runs the tests under Mono; ends with "N passed, N failed".
set -u
cd "$(dirname "$0")/.."
root=$PWD
dotnet build tests -nologo -v q > /tmp/hgm-build.log 2>&1 || { cat /tmp/hgm-build.log; exit 1; }
dotnet build stubs/Device -nologo -v q > /dev/null || exit 1
gcc -shared -fPIC -o stubs/ptyshim.so stubs/ptyshim.c -ldl || exit 1
out=tests/bin/Debug/net48
pids=()
if [ -z "${DISPLAY:-}" ]; then
  Xvfb :97 -screen 0 1280x800x24 > /dev/null 2>&1 & pids+=($!); export DISPLAY=:97; sleep 1
  openbox > /dev/null 2>&1 & pids+=($!)
fi
export HGM_USB_PORT=5031 MONO_IOMAP=all HGM_DEVICE_LOG=/tmp/hgm-test-device.log HGM_OPENED_LOG=/tmp/hgm-opened.log
export MONO_HELP_VIEWER=$root/stubs/path/explorer.exe PATH=$root/stubs/path:$PATH
socat pty,raw,echo=0,link=/dev/ttyUSB0 pty,raw,echo=0,link=/tmp/hgm-test-device & pids+=($!)
python3 -m http.server 80 --bind 127.0.0.1 --directory stubs/update > /dev/null 2>&1 & pids+=($!)
sleep 1
mono stubs/Device/bin/Debug/net48/Device.exe stubs/hgm7210.txt --serial /tmp/hgm-test-device --usb $HGM_USB_PORT > $HGM_DEVICE_LOG 2>&1 & pids+=($!)
sleep 1
rm -f $out/Init.ini $out/results.xml
(cd $out && LD_PRELOAD=$root/stubs/ptyshim.so timeout 900 mono HGM7X00.Tests.exe HGM7X00.Tests.exe -noappdomain -parallel none -xml results.xml ${HGM_TEST_ARGS:-})
kill "${pids[@]}" 2>/dev/null
passed=$(grep -o 'passed="[0-9]*"' $out/results.xml 2>/dev/null | head -1 | tr -dc 0-9)
failed=$(grep -o 'failed="[0-9]*"' $out/results.xml 2>/dev/null | head -1 | tr -dc 0-9)
echo "${passed:-0} passed, ${failed:-1} failed"
[ "${passed:-0}" -gt 0 ] && [ "${failed:-1}" -eq 0 ]

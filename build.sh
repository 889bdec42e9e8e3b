#!/bin/sh
# Installs what the two programs need (Debian packages), builds both into bin/ with the tests,
# and puts the default system.conf where the programs look for it unless one is there already.
# "./build.sh test" then runs the tests under Xvfb.
set -e
cd "$(dirname "$0")"
packages="mono-complete xvfb xauth xdotool trayer fonts-ipafont-gothic fp-utils"
dpkg -s $packages > /dev/null 2>&1 || { apt-get update -qq && DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $packages; }
dotnet build tests/Tests.vbproj
[ -f /.PCTimerSystem/system.conf ] || { mkdir -p /.PCTimerSystem && cp system.conf /.PCTimerSystem/; }
if [ "$1" = test ]; then
  cd tests/bin
  MONO_IOMAP=all MONO_PATH="$PWD" LD_LIBRARY_PATH="$PWD" xvfb-run -a -s "-ac -screen 0 1024x768x24" mono xunit.console.exe Tests.dll -noshadow
fi

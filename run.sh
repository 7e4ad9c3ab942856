#!/usr/bin/env bash
# One entry point for both programs:
#   bash run.sh test           builds everything (both programs, their tests and the stand-ins) and runs all tests
#   bash run.sh start [mode]   builds, starts the simulated spectrometer(s) and SPECview 7.1 under Xvfb, and stops
#                              the devices when the program ends; mode: simple (one UV/VIS SDCM3, default) or
#                              extended (a UV/VIS SDCM2 beside a NIR BIM)
set -euo pipefail
cd "$(dirname "$0")"
export MONO_IOMAP=all
xunit=~/.nuget/packages/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe

build() {
  gcc -shared -fPIC -O2 -o stubs/native/libSC30T.so stubs/native/SC30T.c -lm
  gcc -shared -fPIC -o stubs/ptyioctl/libptyioctl.so stubs/ptyioctl/ptyioctl.c -ldl
  for p in 001_WelleTro/src/WelleTro.csproj 001_WelleTro/tests/WelleTro.Tests.csproj \
           stubs/sim/SpectrometerSim.vbproj 002_SPECview71/src/SPECview71.vbproj 002_SPECview71/tests/SPECview71.Tests.vbproj; do
    dotnet build "$p" -nologo -v q -clp:ErrorsOnly
  done
}

# A PDF printer (cups-pdf, files in ~/PDF of the user) stands in for a printer.
printer() {
  if ! lpstat -r 2>/dev/null | grep -q "scheduler is running"; then
    cupsd
    for _ in $(seq 50); do lpstat -r 2>/dev/null | grep -q "scheduler is running" && break; sleep 0.2; done
  fi
  lpadmin -p PDF -E -v cups-pdf:/ -P /usr/share/ppd/cups-pdf/CUPS-PDF_opt.ppd 2>/dev/null
  lpadmin -d PDF
}

case "${1:-test}" in
  test)
    build
    printer
    mono "$xunit" 001_WelleTro/tests/bin/Debug/net48/WelleTro.Tests.dll
    # Each test class starts the program afresh in its own process, as a user's session would. Mono may time out
    # finalizing the test domain after all tests finished (exit code 1, no summary): a class passes when its run
    # finished with no failed test.
    for class in $(cd 002_SPECview71/tests && ls *Tests.vb | sed 's/\.vb$//'); do
      out=$(mktemp)
      HOME=$(mktemp -d) LD_PRELOAD=$PWD/stubs/ptyioctl/libptyioctl.so timeout 900 xvfb-run -a mono "$xunit" \
        002_SPECview71/tests/bin/Debug/net48/SPECview71.Tests.dll -parallel none -noshadow -verbose -class "SPECview71.Tests.$class" 2>&1 | tee "$out" || true
      grep -q "Finished: *SPECview71.Tests" "$out" && ! grep -q "\[FAIL\]" "$out" || { echo "$class failed"; exit 1; }
    done
    ;;
  start)
    build
    printer
    trap 'stubs/devices.sh stop' EXIT
    if [ "${2:-simple}" = extended ]; then
      stubs/devices.sh start sdcm2 67596063 90
      stubs/devices.sh start bim 24596064 91
    else
      stubs/devices.sh start sdcm3 67123456 90
    fi
    LD_PRELOAD=$PWD/stubs/ptyioctl/libptyioctl.so xvfb-run -a mono 002_SPECview71/src/bin/Debug/net48/SPECview71.exe
    ;;
  *) echo "usage: bash run.sh test | bash run.sh start [simple|extended]"; exit 2 ;;
esac

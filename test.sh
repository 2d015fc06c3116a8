#!/bin/bash
# Builds both parts with their test projects and runs all tests under Xvfb.
set -e
cd "$(dirname "$0")"
dotnet build 002_DemoPopUpVB/tests
dotnet build 001_Csharppopupexample/tests
runner="$(dotnet nuget locals global-packages -l | sed 's/^[^/]*//')nunit.consolerunner/3.22.0/tools/nunit3-console.exe"
xvfb-run -a -s "-screen 0 1024x768x24 -noreset" bash -c "
  mono '$runner' 002_DemoPopUpVB/tests/bin/Debug/net48/DemoPopUpVB.Tests.dll --inprocess --noresult &&
  mono '$runner' 001_Csharppopupexample/tests/bin/Debug/net48/Csharp_popupexample.Tests.dll --inprocess --noresult"

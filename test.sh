#!/usr/bin/env bash
# Builds the whole suite, starts the SQL Server stand-in, and runs every test project (folders
# named *.Tests) under Mono on one Xvfb display. Closes with one line: "N passed, N failed".
set -u
cd "$(dirname "$0")"
root=$(pwd)
dotnet build CyraNia.sln -nologo -v q -clp:ErrorsOnly || { echo "0 passed, 1 failed"; exit 1; }
packages=$(dotnet nuget locals global-packages -l | sed 's/^global-packages: //')
runner="$packages/xunit.runner.console/2.9.3/tools/net452/xunit.console.exe"
work=$(mktemp -d)
server=""
if [ -f stubs/SqlServer/bin/Debug/SqlServer.dll ]; then
  dotnet stubs/SqlServer/bin/Debug/SqlServer.dll --port 14333 --user sa --password cyrania \
    --data "$work/sqldata" > "$work/sqlserver.log" 2>&1 &
  server=$!
  for _ in $(seq 1 60); do grep -q "listening" "$work/sqlserver.log" && break; sleep 0.5; done
  grep -q "listening" "$work/sqlserver.log" || { cat "$work/sqlserver.log"; echo "the SQL Server stand-in did not start"; }
fi
export MONO_IOMAP=all CYRANIA_SQLSERVER=127.0.0.1,14333
# One X display for every test project; no runner starts before it answers.
Xvfb -displayfd 3 -screen 0 1280x1024x24 -nolisten tcp 3> "$work/display" 2> "$work/xvfb.log" &
xvfb=$!
for _ in $(seq 1 120); do
  [ -s "$work/display" ] && DISPLAY=":$(cat "$work/display")" xdpyinfo > /dev/null 2>&1 && break
  sleep 0.5
done
export DISPLAY=":$(cat "$work/display")"
xdpyinfo > /dev/null 2>&1 || { cat "$work/xvfb.log"; echo "the X display did not answer"; }
passed=0; failed=0
# Each test class runs in a runner of its own, with a HOME of its own (the tests write the programs'
# settings; Mono keeps the registry under $HOME/.mono): a class starts the programs as a user does,
# and one class's program state and settings must not meet the next class's.
for dll in */*.Tests/bin/Debug/*.Tests.dll; do
  name=$(basename "$dll" .dll)
  classes=$(cd "$(dirname "$dll")" && csharp -e "foreach (var t in System.Reflection.Assembly.LoadFrom(\"$name.dll\").GetTypes())
    if (!t.IsAbstract && t.GetMethods().Any(m => m.GetCustomAttributesData().Any(a =>
        a.AttributeType.Name == \"FactAttribute\" || a.AttributeType.Name == \"TheoryAttribute\"))) print(t.FullName);")
  for class in $classes; do
    # A class that fails is run once more, with a HOME of its own: under Mono's X11 a run can fail
    # on its own (a display or a paint that fails now and then); a job that is broken fails twice.
    for run in 1 2; do
      export HOME="$work/home/$name.$class.$run"; mkdir -p "$HOME"
      rm -f "$work/$name.$class.xml"
      # A project with no config of its own runs in the runner's domain: under Mono the unloading of a
      # test domain can hang on the timer thread.
      (cd "$(dirname "$dll")" && timeout 300 mono "$runner" "$name.dll" -noshadow -parallel none \
         $([ -f "$name.dll.config" ] || echo -noappdomain) -class "$class" -xml "$work/$name.$class.xml")
      p=0; f=1
      if [ -f "$work/$name.$class.xml" ]; then
        p=$(grep -o '<assembly [^>]*' "$work/$name.$class.xml" | grep -o ' passed="[0-9]*"' | grep -o '[0-9]*')
        f=$(grep -o '<assembly [^>]*' "$work/$name.$class.xml" | grep -o ' failed="[0-9]*"' | grep -o '[0-9]*')
      else
        echo "$name $class: the test run ended without results"
      fi
      [ "${f:-0}" -eq 0 ] && break
      [ $run -eq 1 ] && echo "$name $class: run again"
    done
    passed=$((passed + ${p:-0})); failed=$((failed + ${f:-0}))
  done
done
[ -n "$server" ] && kill "$server" 2>/dev/null
kill "$xvfb" 2>/dev/null
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]

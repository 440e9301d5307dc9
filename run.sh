#!/usr/bin/env bash
# ./run.sh test | ./run.sh start
# Installs what is missing (Debian's packages), starts MariaDB and loads src/Area.sql, builds,
# starts the stand-in web sites (stubs/websites) and runs the tests or the program with the
# stand-in browser engine (stubs/mono-webkit).
set -e
cd "$(dirname "$0")"
need=""
command -v mono >/dev/null || need="$need mono-complete"
command -v Xvfb >/dev/null || need="$need xvfb"
command -v xauth >/dev/null || need="$need xauth"
command -v xdpyinfo >/dev/null || need="$need x11-utils"
command -v mariadbd >/dev/null || need="$need mariadb-server"
if [ -n "$need" ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq $need >/dev/null
fi
mariadb-admin ping >/dev/null 2>&1 || service mariadb start
mariadb < src/Area.sql
dotnet build -nologo -v q stubs/websites
dotnet build -nologo -v q tests/ExpressQuery.Tests
cp stubs/mono-webkit/bin/Debug/net48/*.dll src/bin/Debug/net48/
port=${WEBSITES_PORT:-8765}
mono stubs/websites/bin/Debug/net48/websites.exe "$port" &
trap 'kill $(jobs -p)' EXIT
export MONO_BROWSER_ENGINE=webkit MONO_IOMAP=all http_proxy=http://127.0.0.1:$port
if [ "$1" = test ]; then
  # The tests' own X display, used once it answers.
  n=99
  while [ -e /tmp/.X$n-lock ]; do n=$((n + 1)); done
  Xvfb :$n -screen 0 1024x768x24 -nolisten tcp >/dev/null 2>&1 &
  for i in $(seq 100); do xdpyinfo -display :$n >/dev/null 2>&1 && break; sleep 0.1; done
  DISPLAY=:$n dotnet test --no-build tests/ExpressQuery.Tests
else
  mono src/bin/Debug/net48/ExpressQuery.exe
fi

#!/usr/bin/env bash
# bash run.sh test   - install what is missing, set up MariaDB and /etc/hosts, build, run all tests
# bash run.sh start  - the same set-up, then the console stand-in and the program
# Run as root on Debian; safe to run again.
set -euo pipefail
cd "$(dirname "$0")"
root=$(pwd)

need=()
for p in mono-complete xvfb xauth mariadb-server curl xdg-utils; do
  dpkg -s "$p" >/dev/null 2>&1 || need+=("$p")
done
if [ ${#need[@]} -gt 0 ]; then
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq "${need[@]}" >/dev/null
fi

if ! mariadb-admin ping >/dev/null 2>&1; then
  service mariadb start >/dev/null
fi
mariadb < src/db/softuser.sql
# A test run cut off inside the database-refusal test leaves the program's account locked.
mariadb -e "ALTER USER 'softuser'@'localhost' ACCOUNT UNLOCK; ALTER USER 'softuser'@'127.0.0.1' ACCOUNT UNLOCK"
for h in db.softsite.example www.softsite.example www.softhost.example p4p.sogou.com xuri.p4p.sogou.com; do
  grep -qE "^127\.0\.0\.1\s(.*\s)?${h//./\\.}(\s|$)" /etc/hosts || echo "127.0.0.1 $h" >> /etc/hosts
done

dotnet build stubs/console/console.vbproj -nologo -v q -clp:ErrorsOnly
dotnet build tests/tests.vbproj -nologo -v q -clp:ErrorsOnly

export LANG=C.UTF-8 MONO_IOMAP=all MONO_BROWSER_ENGINE=webkit
if ! curl -s -o /dev/null --max-time 2 http://p4p.sogou.com/; then
  nohup mono stubs/console/bin/Debug/console.exe >/tmp/console-standin.log 2>&1 &
  for _ in $(seq 50); do curl -s -o /dev/null --max-time 2 http://p4p.sogou.com/ && break; sleep 0.2; done
fi

case "${1:-}" in
  test)
    cd tests/bin/Debug
    runner=$(ls ~/.nuget/packages/xunit.runner.console/2.9.3/tools/net472/xunit.console.exe)
    set +e
    xvfb-run -a -s "-screen 0 1280x1024x24" mono "$runner" tests.dll -parallel none -noappdomain | tee /tmp/xunit.log
    rc=${PIPESTATUS[0]}
    set -e
    s=$(grep -oE 'Total: [0-9]+, Errors: [0-9]+, Failed: [0-9]+, Skipped: [0-9]+' /tmp/xunit.log | tail -1 | tr -dc '0-9 ')
    read -r total errors failed skipped <<<"$s"
    echo "$((total - errors - failed - skipped)) passed, $((failed + errors)) failed, $skipped skipped"
    exit "$rc";;
  start)
    cd src/bin/Debug
    if [ -n "${DISPLAY:-}" ]; then exec mono part.exe; else exec xvfb-run -a -s "-screen 0 1280x1024x24" mono part.exe; fi;;
  *) echo "usage: bash run.sh test|start" >&2; exit 2;;
esac

#!/usr/bin/env bash
# REMS: install what a new machine lacks, build, run the tests, or start the program with its stand-ins.
#   ./run.sh install   Debian packages (as root)
#   ./run.sh test      build everything and run all tests, each test class on a fresh database
#   ./run.sh start     build, start PostgreSQL and the stand-ins, then the program
#   ./run.sh stop      stop PostgreSQL and the stand-ins
set -euo pipefail
cd "$(dirname "$0")"
ROOT=$PWD
RUN=${REMS_RUN_DIR:-/tmp/rems-run}
PGBIN=/usr/lib/postgresql/15/bin
PGPORT=55432
PGDATA=$RUN/pg
BIN=$ROOT/src/bin/Release/net48
export LANG=ja_JP.UTF-8 MONO_IOMAP=all DOTNET_CLI_TELEMETRY_OPTOUT=1 DOTNET_NOLOGO=1

install() {
  apt-get update -qq
  DEBIAN_FRONTEND=noninteractive apt-get install -y -qq mono-devel libmono-system-windows-forms4.0-cil \
    libmono-i18n-cjk4.0-cil fonts-ipafont-gothic xvfb xauth kakasi xdg-utils postgresql-15 locales >/dev/null
  grep -q '^ja_JP.UTF-8 UTF-8' /etc/locale.gen || echo 'ja_JP.UTF-8 UTF-8' >> /etc/locale.gen
  locale-gen >/dev/null
}

build() {
  dotnet build "$ROOT/REMS.sln" -c Release -nologo -v q -clp:ErrorsOnly
}

as_postgres() { runuser -u postgres -- "$@"; }

wait_port() {
  for _ in $(seq 1 120); do
    (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
    sleep 0.5
  done
  echo "nothing listens on port $1" >&2
  return 1
}

services() {
  mkdir -p "$RUN"
  chown postgres "$RUN" 2>/dev/null || true
  if ! "$PGBIN/pg_isready" -q -h 127.0.0.1 -p $PGPORT; then
    [ -f "$PGDATA/PG_VERSION" ] || as_postgres "$PGBIN/initdb" -D "$PGDATA" -U postgres --auth=trust -E UTF8 --locale=C.UTF-8 >/dev/null
    as_postgres "$PGBIN/pg_ctl" -D "$PGDATA" -o "-p $PGPORT -k $RUN -c listen_addresses=127.0.0.1" -l "$RUN/pg.log" -w start >/dev/null
  fi
  if ! (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null; then
    nohup dotnet "$ROOT/stubs/SqlServer/bin/Release/net10.0/SqlServer.dll" --port 1433 \
      --pg "Host=127.0.0.1;Port=$PGPORT;Username=postgres;Pooling=false" --db-dir "$ROOT/db" --login rems:rems \
      >"$RUN/sqlserver.log" 2>&1 &
    echo $! >"$RUN/sqlserver.pid"
  fi
  if ! (exec 3<>/dev/tcp/127.0.0.1/18080) 2>/dev/null; then
    nohup dotnet "$ROOT/stubs/LicenceServer/bin/Release/net10.0/LicenceServer.dll" --prefix http://127.0.0.1:18080/ \
      >"$RUN/licence.log" 2>&1 &
    echo $! >"$RUN/licence.pid"
  fi
  wait_port 1433
  wait_port 18080
}

stop() {
  for p in sqlserver licence; do
    [ -f "$RUN/$p.pid" ] && kill "$(cat "$RUN/$p.pid")" 2>/dev/null || true
    rm -f "$RUN/$p.pid"
  done
  [ -f "$PGDATA/PG_VERSION" ] && as_postgres "$PGBIN/pg_ctl" -D "$PGDATA" -m fast stop >/dev/null 2>&1 || true
}

fresh_db() {
  as_postgres "$PGBIN/dropdb" -h 127.0.0.1 -p $PGPORT -U postgres --if-exists --force rems
}

display() {
  if [ -n "${DISPLAY:-}" ]; then "$@"; else xvfb-run -a -s "-screen 0 1600x1200x24" "$@"; fi
}

# The count of one kind of result in xunit's XML results (the assembly's attribute).
count() {
  local n
  n=$(grep -o "$1=\"[0-9]*\"" "$2" | head -1 | tr -dc 0-9)
  echo "${n:-0}"
}

run_tests() {
  build
  services
  local out=$ROOT/tests/bin/Release/net48 passed=0 failed=0 cls
  for cls in $(grep -ho 'Public Class [A-Za-z0-9_]*Tests\b' "$ROOT"/tests/*.vb | awk '{print $3}' | sort -u); do
    # Mono can crash in libgdiplus while it ends after the last test, before the results are written:
    # such a class runs once more.
    for attempt in 1 2; do
      fresh_db
      echo "== $cls"
      rm -f "$RUN/$cls.xml" "$RUN/$cls.log"
      # A window the program left open can keep Mono's process alive after the last test: once the
      # runner has written its results, or after 15 minutes, the class's processes are ended.
      (cd "$out" && exec timeout -k 5 900 xvfb-run -a -s "-screen 0 1600x1200x24" mono xunit.console.exe REMS.Tests.dll \
        -class "REMS.Tests.$cls" -noshadow -parallel none -xml "$RUN/$cls.xml") > >(tee "$RUN/$cls.log") 2>&1 &
      local pid=$! finished=0
      while kill -0 $pid 2>/dev/null; do
        if [ -s "$RUN/$cls.xml" ]; then sleep 5; kill $pid 2>/dev/null || true; break; fi
        # A failed test can leave the runner hanging after its last test, before it writes the results.
        if grep -q "Finished:" "$RUN/$cls.log" 2>/dev/null; then finished=$((finished + 1)); fi
        if [ $finished -gt 30 ]; then kill $pid 2>/dev/null || true; break; fi
        sleep 1
      done
      wait $pid 2>/dev/null || true
      [ -f "$RUN/$cls.xml" ] && break
    done
    if [ -f "$RUN/$cls.xml" ]; then
      passed=$((passed + $(count passed "$RUN/$cls.xml")))
      failed=$((failed + $(count failed "$RUN/$cls.xml") + $(count errors "$RUN/$cls.xml")))
    else
      failed=$((failed + 1))
    fi
  done
  echo "$passed passed, $failed failed"
  [ "$failed" -eq 0 ] && [ "$passed" -gt 0 ]
}

case "${1:-}" in
  install) install ;;
  test) run_tests ;;
  start) build; services; cd "$BIN" && display mono REMS.exe ;;
  stop) stop ;;
  *) echo "usage: $0 install|test|start|stop" >&2; exit 2 ;;
esac

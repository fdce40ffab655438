# Sourced by test.sh: starts what the tests need and appends each pid to the array `pids` (test.sh's trap stops them).

# SQL Server stand-in (stubs/SqlServer) on a free port of 127.0.0.1 (port 0: it picks one and prints it) with a
# fresh data folder; the tests read the port from SQLSTUB_PORT.
sqlstub_exe=stubs/SqlServer/bin/Debug/net48/SqlServer.exe
# start_sqlstub PORTVAR DATAVAR: starts one stand-in in a fresh folder and sets the two variables to its port and folder.
start_sqlstub() {
  local data port=
  data=$(mktemp -d /tmp/sqlstub.XXXXXX)
  mono "$sqlstub_exe" 0 "$data" >"$data/server.log" 2>&1 & pids+=($!)
  for _ in $(seq 1 200); do
    port=$(sed -n 's/.*listening on 127\.0\.0\.1:\([0-9]*\).*/\1/p' "$data/server.log")
    [ -n "$port" ] && break
    sleep 0.1
  done
  printf -v "$1" '%s' "$port"; printf -v "$2" '%s' "$data"
}
if [ -f "$sqlstub_exe" ]; then
  start_sqlstub SQLSTUB_PORT SQLSTUB_DATA
  export SQLSTUB_PORT SQLSTUB_DATA

  # A second stand-in, another computer's data server (the network database an export goes to), on its own free
  # port and folder; the tests read its port from SQLSTUB2_PORT and install into it what they need.
  start_sqlstub SQLSTUB2_PORT SQLSTUB2_DATA
  export SQLSTUB2_PORT

  # The program's database (RealEstate2002), installed quietly by the installer (010).
  mono Package.SimpleDBInstDemo/src/bin/Debug/net48/Package.SimpleDBInstDemo.exe /quiet /server:127.0.0.1 \
    /port:"$SQLSTUB_PORT" /user:sa /password:sa || echo "setup-test-services: the database install failed" >&2
fi

# Sourced by test.sh: starts what the tests need and appends each pid to the array `pids` (test.sh's trap stops them).

# SQL Server stand-in (stubs/SqlServer) on a free port of 127.0.0.1 (port 0: it picks one and prints it) with a
# fresh data folder; the tests read the port from SQLSTUB_PORT.
sqlstub_exe=stubs/SqlServer/bin/Debug/net48/SqlServer.exe
if [ -f "$sqlstub_exe" ]; then
  SQLSTUB_DATA=$(mktemp -d /tmp/sqlstub.XXXXXX)
  mono "$sqlstub_exe" 0 "$SQLSTUB_DATA" >"$SQLSTUB_DATA/server.log" 2>&1 & pids+=($!)
  SQLSTUB_PORT=
  for _ in $(seq 1 200); do
    SQLSTUB_PORT=$(sed -n 's/.*listening on 127\.0\.0\.1:\([0-9]*\).*/\1/p' "$SQLSTUB_DATA/server.log")
    [ -n "$SQLSTUB_PORT" ] && break
    sleep 0.1
  done
  export SQLSTUB_PORT SQLSTUB_DATA

  # A second stand-in, another computer's data server (the network database an export goes to), on its own free
  # port and folder; the tests read its port from SQLSTUB2_PORT and install into it what they need.
  SQLSTUB2_DATA=$(mktemp -d /tmp/sqlstub.XXXXXX)
  mono "$sqlstub_exe" 0 "$SQLSTUB2_DATA" >"$SQLSTUB2_DATA/server.log" 2>&1 & pids+=($!)
  SQLSTUB2_PORT=
  for _ in $(seq 1 200); do
    SQLSTUB2_PORT=$(sed -n 's/.*listening on 127\.0\.0\.1:\([0-9]*\).*/\1/p' "$SQLSTUB2_DATA/server.log")
    [ -n "$SQLSTUB2_PORT" ] && break
    sleep 0.1
  done
  export SQLSTUB2_PORT

  # Database install (the installer, 010) goes here, against Data Source=127.0.0.1,$SQLSTUB_PORT.
  # The program's database (RealEstate2002), installed quietly by the installer (010).
  mono 010_PackageSimpleDBInstDemo/src/bin/Debug/net48/Package.SimpleDBInstDemo.exe /quiet /server:127.0.0.1 \
    /port:"$SQLSTUB_PORT" /user:sa /password:sa || echo "setup-test-services: the database install failed" >&2
fi

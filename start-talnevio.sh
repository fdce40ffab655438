#!/usr/bin/env bash
# Starts TalneVio (011) on this machine: the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1 with its data in
# a folder of its own, the database RealEstate2002 installed by the installer (010) if it is not there yet, the
# workstation pointed at it by SRNetworkSetup's (016) own writers (SRConfig.xml in <data folder>/bin/ and the
# registry key NetworkServer), then `mono TalneVio.exe` (on a virtual display, Xvfb, where there is none).
# Usage: ./start-talnevio.sh [data folder, default ~/.talnevio] [port, default 1433]
# Build first (./test.sh or dotnet build TalneVio.slnx). The stand-in stops when the program ends.
set -u
cd "$(dirname "$0")"
export MONO_IOMAP=all
data=$(realpath -m "${1:-$HOME/.talnevio}")
port=${2:-1433}
mkdir -p "$data/bin"

mono stubs/SqlServer/bin/Debug/net48/SqlServer.exe "$port" "$data" >"$data/server.log" 2>&1 &
pids=($!)
trap 'for p in "${pids[@]}"; do kill "$p" 2>/dev/null; done' EXIT
for _ in $(seq 1 200); do grep -q "listening on" "$data/server.log" && break; sleep 0.1; done

if [ ! -f "$data/RealEstate2002.sqlite" ]; then
  mono Package.SimpleDBInstDemo/src/bin/Debug/net48/Package.SimpleDBInstDemo.exe /quiet /server:127.0.0.1 \
    /port:"$port" /user:sa /password:sa || { echo "start-talnevio: the database install failed" >&2; exit 1; }
fi

csharp -r:SRNetworkSetup/src/bin/Debug/net48/SRNetworkSetup.exe -r:System.Windows.Forms -e "
  new SRNetworkSetup.ConfigFunctions().writeXMLFile(\"$data/bin/SRConfig.xml\", \"RealEstate2002\", \"sa\", \"sa\", \"127.0.0.1,$port\");
  new SRNetworkSetup.RegistryFunctions().RegistryWriteKey(\"Database\", \"NetworkServer\", \"$data/bin/\");" >/dev/null

if [ -z "${DISPLAY:-}" ]; then
  exec 3< <(Xvfb -displayfd 1 -screen 0 1280x1024x24 2>/dev/null); pids+=($!)
  read -r -t 10 display <&3
  export DISPLAY=":$display"
  echo "start-talnevio: the program's windows are on the virtual display $DISPLAY"
fi
# The first start restarts the program (a new TalneVio.exe, in the same process group) once the layout file is
# made; the stand-in and the display are kept until every process of that group has ended.
setsid mono TalneVio/src/bin/Debug/net48/TalneVio.exe &
group=$!
wait "$group"
while kill -0 -- "-$group" 2>/dev/null; do sleep 1; done

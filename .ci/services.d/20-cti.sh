# Starts the CTI server stand-in (stubs/CtiServer) in the background, unless its DIRECT_SVR_PORT
# already answers, and waits until it listens. Sourced by .ci/services; ports and log in stubs/CtiServer/CtiServer.ini.
cti_start() {
  local dir exe ini port i
  dir="$(cd "$(dirname "${BASH_SOURCE[0]}")/../.." && pwd)/stubs/CtiServer"
  ini="$dir/CtiServer.ini"
  exe="$dir/bin/Debug/net48/CtiServer.exe"
  port=$(sed -n 's/^DirectSvrPort=\([0-9]*\).*/\1/p' "$ini")
  (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && return 0
  [ -f "$exe" ] || dotnet build "$dir/CtiServer.csproj" -nologo -v q -clp:ErrorsOnly >/dev/null || return 1
  setsid nohup mono "$exe" "$ini" >/dev/null 2>&1 < /dev/null &
  for i in $(seq 1 50); do
    (exec 3<>"/dev/tcp/127.0.0.1/$port") 2>/dev/null && return 0
    sleep 0.2
  done
  echo "CTI server stand-in did not start (see $dir/CtiServer.log)" >&2
  return 1
}
cti_start

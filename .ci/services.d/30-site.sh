# Starts the supervisor web site (013_WFM70/src): mono-fastcgi-server4 on 127.0.0.1:9070 and nginx
# on 127.0.0.1:8080 (013_WFM70/host/nginx.conf; pid, logs and temp files under /tmp/wfm70-site),
# unless they already run, and waits until the site answers. Sourced by .ci/services.
site_start() {
  local root site i
  root="$(cd "$(dirname "${BASH_SOURCE[0]}")/../.." && pwd)"
  site="$root/013_WFM70/src"
  mkdir -p /tmp/wfm70-site
  [ -f "$site/bin/WFM70.dll" ] || dotnet build "$root/013_WFM70/WFM70.csproj" -nologo -v q -clp:ErrorsOnly >/dev/null || return 1
  if ! (exec 3<>/dev/tcp/127.0.0.1/9070) 2>/dev/null; then
    (cd "$site" && MONO_IOMAP=all setsid nohup fastcgi-mono-server4 --applications=/:"$site" --socket=tcp:127.0.0.1:9070 \
      --logfile=/tmp/wfm70-site/fastcgi.log --loglevels=Standard >/tmp/wfm70-site/fastcgi.out 2>&1 </dev/null &) >/dev/null 2>&1 </dev/null
  fi
  if ! { [ -f /tmp/wfm70-site/nginx.pid ] && kill -0 "$(cat /tmp/wfm70-site/nginx.pid)" 2>/dev/null; }; then
    nginx -p "$root/013_WFM70/" -c host/nginx.conf 2>>/tmp/wfm70-site/nginx-error.log || return 1
  fi
  # the first request starts the application and compiles its pages
  for i in $(seq 1 120); do
    timeout 30 bash -c 'exec 3<>/dev/tcp/127.0.0.1/8080 && printf "GET /Lib/SessionOut.htm HTTP/1.0\r\nHost: 127.0.0.1\r\n\r\n" >&3 \
      && read -r line <&3 && [[ $line == *" 200 "* ]]' 2>/dev/null && return 0
    sleep 0.5
  done
  echo "web site did not answer on http://127.0.0.1:8080/ (see /tmp/wfm70-site/)" >&2
  return 1
}
site_start

# Starts the web site's database: PostgreSQL (Debian's cluster, created when missing) with the role
# acduser0 and the databases acddb (013_WFM70/Database schema and first-start rows) and acdtest
# (schema only, for tests that write; both made anew when CI=true), then the SQL Server stand-in stubs/TdsServer on 127.0.0.1:14330
# in the background; each step only if not done yet, waiting until each answers. Sourced by .ci/services.
db_start() {
  local root ver port exe i db pgconn
  root="$(cd "$(dirname "${BASH_SOURCE[0]}")/../.." && pwd)"
  ver=$(ls /usr/lib/postgresql | sort -n | tail -1)
  [ -n "$ver" ] || { echo "PostgreSQL is not installed" >&2; return 1; }
  pg_lsclusters -h | awk -v v="$ver" '$1 == v && $2 == "main" { f = 1 } END { exit !f }' \
    || pg_createcluster "$ver" main >/dev/null || return 1
  port=$(pg_lsclusters -h | awk -v v="$ver" '$1 == v && $2 == "main" { print $3 }')
  pg_lsclusters -h | awk -v v="$ver" '$1 == v && $2 == "main" && $4 == "online" { f = 1 } END { exit !f }' \
    || pg_ctlcluster "$ver" main start || return 1
  for i in $(seq 1 60); do pg_isready -q -h 127.0.0.1 -p "$port" && break; sleep 0.5; done
  pg_isready -q -h 127.0.0.1 -p "$port" || { echo "PostgreSQL did not start on port $port" >&2; return 1; }

  (cd /tmp && runuser -u postgres -- psql -q -p "$port" -v ON_ERROR_STOP=1 \
    -c "DO \$\$ BEGIN CREATE ROLE acduser0 LOGIN PASSWORD 'acduser0'; EXCEPTION WHEN duplicate_object THEN NULL; END \$\$") || return 1
  for db in acddb acdtest; do
    # CI starts from the databases a clean machine has, whatever earlier runs on this one left.
    if [ "$CI" = true ] && ! (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null; then
      (cd /tmp && runuser -u postgres -- dropdb -p "$port" --if-exists --force "$db") || return 1
    fi
    (cd /tmp && runuser -u postgres -- psql -p "$port" -tAc "SELECT 1 FROM pg_database WHERE datname = '$db'" | grep -q 1) \
      || (cd /tmp && runuser -u postgres -- createdb -p "$port" -O acduser0 "$db") || return 1
    PGPASSWORD=acduser0 psql -q -h 127.0.0.1 -p "$port" -U acduser0 -d "$db" -v ON_ERROR_STOP=1 -c "SET client_min_messages = warning" \
      -f "$root/stubs/TdsServer/setup.sql" -f "$root/013_WFM70/Database/schema.sql" >/dev/null || return 1
  done
  if [ "$(PGPASSWORD=acduser0 psql -h 127.0.0.1 -p "$port" -U acduser0 -d acddb -tAc 'SELECT count(*) FROM smc_agent_info')" = 0 ]; then
    PGPASSWORD=acduser0 psql -q -h 127.0.0.1 -p "$port" -U acduser0 -d acddb -v ON_ERROR_STOP=1 -f "$root/013_WFM70/Database/seed.sql" >/dev/null || return 1
  fi

  (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null && return 0
  exe="$root/stubs/TdsServer/bin/Debug/net48/TdsServer.exe"
  [ -f "$exe" ] || dotnet build "$root/stubs/TdsServer/TdsServer.csproj" -nologo -v q -clp:ErrorsOnly >/dev/null || return 1
  pgconn="Host=127.0.0.1;Port=$port;Username=acduser0;Password=acduser0;Pooling=false"
  setsid nohup mono "$exe" 14330 "$pgconn" >/tmp/tdsserver.log 2>&1 </dev/null &
  for i in $(seq 1 50); do
    (exec 3<>/dev/tcp/127.0.0.1/14330) 2>/dev/null && return 0
    sleep 0.2
  done
  echo "SQL Server stand-in did not start (see /tmp/tdsserver.log)" >&2
  return 1
}
db_start

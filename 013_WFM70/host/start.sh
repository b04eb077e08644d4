#!/bin/bash
# Starts the supervisor web site with what it needs: the database stand-in (.ci/services.d/10-database.sh)
# and the CTI server stand-in (20-cti.sh) where present, then nginx and mono-fastcgi-server4 (30-site.sh);
# each only if not running yet. Prints the address of the login page.
cd "$(dirname "$0")/../.." || exit 1
export MONO_IOMAP=all
for s in .ci/services.d/10-database.sh .ci/services.d/20-cti.sh .ci/services.d/30-site.sh; do
  if [ -e "$s" ]; then . "$s" || exit 1; fi
done
echo "http://127.0.0.1:8080/Default.aspx"

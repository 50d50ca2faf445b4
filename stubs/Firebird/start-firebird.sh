#!/bin/bash
# Starts Debian's Firebird 3 server (firebird3.0-server) on 127.0.0.1:3050 for the configuration
# (TorleLix) and its tests, and gives the configuration's database user the right to create
# databases. Run as root. Used by .ci/run and by hand before trying ZenneliaConfig.
set -e
pid=/run/firebird3.0/default.pid
mkdir -p /run/firebird3.0 && chown firebird:firebird /run/firebird3.0
if [ -f "$pid" ] && kill -0 "$(cat "$pid")" 2>/dev/null; then kill "$(cat "$pid")"; sleep 2; fi
# The users and passwords that the configuration uses (clsFirebird's administrator for gsec,
# ServerInfo's zenneliaSTD for the connections, the SQL script runner's scriptuser); set up while
# the server is down.
sql=$(mktemp); chmod 644 "$sql"
cat > "$sql" <<SQL
ALTER USER SYSDBA PASSWORD '<ADMIN_PASSWORD>';
CREATE OR ALTER USER ZENNELIASTD PASSWORD '<FIREBIRD_PASSWORD>';
CREATE OR ALTER USER SCRIPTUSER PASSWORD 'DB_PASSWORD';
GRANT CREATE DATABASE TO USER ZENNELIASTD;
COMMIT;
SQL
su -s /bin/sh firebird -c "isql-fb -q -user SYSDBA -i $sql /var/lib/firebird/3.0/system/security3.fdb"
rm -f "$sql"
su -s /bin/sh firebird -c "/usr/sbin/fbguard -pidfile $pid -daemon -forever"
for i in 1 2 3 4 5 6 7 8 9 10; do (echo > /dev/tcp/127.0.0.1/3050) 2>/dev/null && exit 0; sleep 1; done
echo "Firebird did not start" >&2; exit 1

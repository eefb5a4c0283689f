#!/usr/bin/env bash
# Starts the page with its stand-ins: Samba's AD domain controller for Active Directory, SQLite for
# SQL Server, nginx in front of fastcgi-mono-server4 for IIS. Installs what is missing, builds, seeds
# the directory and the database anew into .state/ and src/App_Data/, and prints the page's URL.
set -euo pipefail
cd "$(dirname "$0")/.."
root=$PWD
state=$root/.state
missing=""
for package in mono-complete nginx-light mono-fastcgi-server4 binutils-mingw-w64-x86-64 samba samba-ad-dc sqlite3; do
    dpkg -s $package > /dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $missing
fi
grep -q " corp.example.test" /etc/hosts || echo "127.0.0.1 corp.example.test" >> /etc/hosts
[ -d "$state" ] && bash stubs/stop.sh
rm -rf "$state"
mkdir -p "$state/samba/run"
dotnet build src/App.vbproj -nologo -v q

# The directory: domain CORP with the users, groups and nesting that README lists.
samba-tool domain provision --targetdir="$state/samba" --realm=CORP.EXAMPLE.TEST --domain=CORP \
    --server-role=dc --dns-backend=NONE --host-name=dc1 --adminpass='Admin#Pass2026' > "$state/provision.log"
conf=$state/samba/etc/smb.conf
sed -i "s|^\s*server services = .*|\tserver services = ldap\n\tldap server require strong auth = no\n\tinterfaces = lo\n\tbind interfaces only = yes\n\tpid directory = $state/samba/run|; s|^\s*log file = .*|\tlog file = $state/samba/log.%m|" "$conf"
tool() { samba-tool "$@" -s "$conf" > /dev/null; }
tool user create svc-groups 'Svc#Groups2026'
tool user create alice 'Pw#alice2026' --given-name=Alice --surname=Archer --mail-address=alice@corp.example.test --department=Finance
tool user create bob 'Pw#bob2026' --given-name=Bob --surname=Baker
tool user disable bob
tool user create carol 'Pw#carol2026' --given-name=Carol --surname=Chen
tool user create dave 'Pw#dave2026' --given-name=Dave --surname=Diaz --physical-delivery-office=London
for group in "Finance Staff" "Finance Managers" "Sales Staff" "Payroll" "All Staff"; do
    tool group add "$group"
done
tool group addmembers "Finance Staff" "alice,dave,Finance Managers,Payroll"
tool group addmembers "Finance Managers" "bob,Finance Staff"
tool group addmembers "Sales Staff" "Payroll"
tool group addmembers "Payroll" "carol"
tool group addmembers "All Staff" "Finance Staff,Sales Staff"

# The database and the sign-in users.
rm -f src/App_Data/app.db
cat src/App_Data/schema.sql stubs/seed.sql | sqlite3 src/App_Data/app.db
cp stubs/users.xml src/App_Data/users.xml

samba -s "$conf" -i -M single > "$state/samba.log" 2>&1 &
echo $! > "$state/samba.pid"
fastcgi-mono-server4 /applications=/:"$root/src" /socket=tcp:127.0.0.1:9000 > "$state/mono.log" 2>&1 &
echo $! > "$state/mono.pid"
nginx -p "$root/" -c "$root/stubs/nginx.conf"
url=http://127.0.0.1:8080/admin/securitygroups/testad.aspx
for attempt in $(seq 60); do
    (echo > /dev/tcp/127.0.0.1/389) 2> /dev/null && [ "$(curl -s -o /dev/null -w '%{http_code}' $url)" = 401 ] && break
    sleep 1
done
echo "The page: $url"
echo "Signed in as corp\\alice (password alice-pass, security administrator) or corp\\bob (password bob-pass)."

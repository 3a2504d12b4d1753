#!/bin/bash
# Starts and stops the stand-ins for the servers that the plug-in calls, none of which runs here:
#   SQL Server -> stubs/SqlServer (TDS on 127.0.0.1:1433, one SQLite file per catalog in DIR/sql)
#   SMTP       -> Debian's python3-aiosmtpd on 127.0.0.1:1025, each message a file in the Maildir DIR/mail
#   FTP        -> Debian's python3-pyftpdlib on 127.0.0.1:21, the code's login (FTP_USER), uploads into DIR/ftp
# and points the host names that the code uses at 127.0.0.1 in /etc/hosts. Run as root; running it again is
# harmless. Logs are DIR/*.log. TELDEVAN_RULESETS names the rule sets it serves (default: the shipped Default DFM Rule Sets).
#   services.sh start|stop [DIR]      (DIR defaults to /tmp/teldevan-services)
set -euo pipefail
action=${1:-start}
dir=${2:-/tmp/teldevan-services}
here=$(cd "$(dirname "$0")" && pwd)
names="sql.example sql.quotes.example sql.quoteserver.example sql.dbhost.example dbserver1.example
       mail.company.example ftp.quotes.example"

running() { [ -f "$dir/$1.pid" ] && kill -0 "$(cat "$dir/$1.pid")" 2>/dev/null; }

launch() { # name, command...
    local name=$1; shift
    running "$name" && return
    nohup "$@" >"$dir/$name.log" 2>&1 &
    echo $! >"$dir/$name.pid"
}

wait_port() { # name, port
    for _ in $(seq 60); do
        (exec 3<>"/dev/tcp/127.0.0.1/$2") 2>/dev/null && return
        running "$1" || break
        sleep 0.5
    done
    echo "services.sh: $1 does not answer on port $2; see $dir/$1.log" >&2
    exit 1
}

case $action in
start)
    mkdir -p "$dir/sql" "$dir/ftp"     # aiosmtpd makes the Maildir itself
    for name in $names; do
        grep -qE "^[^#]*[[:space:]]${name//./\\.}([[:space:]]|$)" /etc/hosts || echo "127.0.0.1 $name" >>/etc/hosts
    done
    exe=$(ls -t "$here"/SqlServer/bin/*/net48/SqlServer.exe 2>/dev/null | head -n 1 || true)
    if [ -z "$exe" ]; then
        dotnet build "$here/SqlServer/SqlServer.vbproj" >"$dir/build.log" 2>&1
        exe=$(ls -t "$here"/SqlServer/bin/*/net48/SqlServer.exe | head -n 1)
    fi
    launch sql mono "$exe" --data "$dir/sql" --rulesets "${TELDEVAN_RULESETS:-$here/../TeldeVan.Forms/src/Default DFM Rule Sets}"
    launch smtp /usr/bin/python3 -m aiosmtpd -n -l 127.0.0.1:1025 -c aiosmtpd.handlers.Mailbox "$dir/mail"
    launch ftp /usr/bin/python3 -m pyftpdlib -i 127.0.0.1 -p 21 -w -d "$dir/ftp" -u FTP_USER -P FTP_PASSWORD
    wait_port sql 1433
    wait_port smtp 1025
    wait_port ftp 21
    echo "services.sh: SQL 127.0.0.1:1433, SMTP 127.0.0.1:1025 (mail in $dir/mail/new), FTP 127.0.0.1:21 (files in $dir/ftp)"
    ;;
stop)
    for name in sql smtp ftp; do
        if running "$name"; then kill "$(cat "$dir/$name.pid")"; fi
        rm -f "$dir/$name.pid"
    done
    ;;
*)
    echo "usage: services.sh start|stop [DIR]" >&2
    exit 2
    ;;
esac

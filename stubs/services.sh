# Starts the stand-ins that db Query Tool's start command and tests use. Source it, then call:
#   start_printer      the printer: CUPS with Debian's cups-pdf queue "PDF" as the default;
#                      each print lands as a PDF in ~/PDF.
#   start_sql_standin PORT DATA USER PASSWORD
#                      the SQL Server stand-in (SqlServerStandIn) on 127.0.0.1:PORT, one SQLite
#                      file DATA/NAME.db a database; returns once it listens, with its
#                      process id in sql_standin_pid (empty where one already listened).
stubs_dir=$(cd "$(dirname "${BASH_SOURCE[0]}")" && pwd)

start_printer() {
    # One PDF a job (Label 2), so that one print does not overwrite the last.
    sed -i 's/^#\?Label [0-9]$/Label 2/' /etc/cups/cups-pdf.conf
    pgrep -x cupsd >/dev/null || cupsd
    lpstat -p PDF >/dev/null 2>&1 || lpadmin -p PDF -E -v cups-pdf:/
    lpadmin -d PDF
}

start_sql_standin() {
    sql_standin_pid=
    mkdir -p "$2"
    (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
    dotnet "$stubs_dir/SqlServerStandIn/bin/Release/net10.0/SqlServerStandIn.dll" \
        --port "$1" --data "$2" --user "$3" --password "$4" >>/tmp/SqlServerStandIn.log 2>&1 &
    sql_standin_pid=$!
    for _ in $(seq 50); do
        (exec 3<>"/dev/tcp/127.0.0.1/$1") 2>/dev/null && return 0
        sleep 0.2
    done
    echo "SqlServerStandIn did not start; see /tmp/SqlServerStandIn.log" >&2
    return 1
}

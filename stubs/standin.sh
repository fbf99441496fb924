# Sourced by start.sh and test.sh. standin_start DIR [sample] stands in for the local SQL Server:
# it lays out DIR/data (one SQLite file per database, from db/*.sql, and with "sample" the rows of
# db/sample/*.sql) unless DIR/data is there already, the key HKLM\Software\Microsoft\Microsoft SQL
# Server in a Mono registry under DIR/registry, and an NTLM user file for the sign-in (the stand-in
# takes any), then starts stubs/sqlserver on 127.0.0.1:1433. STANDIN_PID is its process.
standin_start() {
    local dir=$1 root
    root=$(cd "$(dirname "${BASH_SOURCE[0]}")/.." && pwd)
    if [ ! -d "$dir/data" ]; then
        mkdir -p "$dir/data"
        for db in EACS_73 EACS_74; do
            cat "$root/db/$db.sql" ${2:+"$root/db/$2/$db.sql"} | sqlite3 "$dir/data/$db.db"
        done
    fi
    mkdir -p "$dir/registry/LocalMachine/software/microsoft/microsoft sql server"
    echo 'WORKGROUP:user:password' > "$dir/ntlm.txt"
    export MONO_REGISTRY_PATH=$dir/registry NTLM_USER_FILE=$dir/ntlm.txt
    dotnet "$root/stubs/sqlserver/bin/Debug/net10.0/SqlServerStandIn.dll" "$dir/data" > "$dir/standin.log" 2>&1 &
    STANDIN_PID=$!
    for _ in $(seq 100); do
        (exec 3<>/dev/tcp/127.0.0.1/1433) 2>/dev/null && return 0
        sleep 0.1
    done
    cat "$dir/standin.log"
    return 1
}

#!/usr/bin/env bash
# Builds the site and brings it up on 127.0.0.1: PostgreSQL (role, database, schema),
# fastcgi-mono-server4 and nginx. Stops what it started when it ends.
#   ./site.sh test    runs the tests against the site
#   ./site.sh serve   serves http://127.0.0.1:8080/CRM/CRMDepartments.aspx until stopped (Ctrl+C)
set -euo pipefail
cd "$(dirname "$0")"
case "${1:-}" in test|serve) ;; *) echo "usage: $0 test|serve" >&2; exit 2 ;; esac

missing=()
for pkg in mono-complete mono-fastcgi-server4 nginx-light postgresql llvm; do
    dpkg -s "$pkg" >/dev/null 2>&1 || missing+=("$pkg")
done
if [ ${#missing[@]} -gt 0 ]; then
    apt-get update -q
    DEBIAN_FRONTEND=noninteractive apt-get install -y -q "${missing[@]}"
fi

dotnet build src/App.vbproj

started=()
stop() {
    for what in "${started[@]}"; do
        case "$what" in
            nginx) nginx -p "$PWD/" -c nginx.conf -e stderr -s stop || true ;;
            postgresql) pg_ctlcluster 15 main stop || true ;;
            *) kill "$what" 2>/dev/null || true ;;
        esac
    done
}
trap stop EXIT

if ! pg_lsclusters -h | grep -q ' online'; then
    pg_ctlcluster 15 main start
    started+=(postgresql)
fi
sql() { su postgres -c "psql -qtAc \"$1\""; }
[ "$(sql "SELECT 1 FROM pg_roles WHERE rolname = 'crm'")" = 1 ] || sql "CREATE ROLE crm LOGIN PASSWORD 'crm'"
[ "$(sql "SELECT 1 FROM pg_database WHERE datname = 'crm'")" = 1 ] || sql "CREATE DATABASE crm OWNER crm"
PGPASSWORD=crm PGOPTIONS='-c client_min_messages=warning' psql -q -h 127.0.0.1 -U crm -d crm -f src/App_Data/schema.sql

mkdir -p run
fastcgi-mono-server4 /applications=/:"$PWD/src" /socket=tcp:127.0.0.1:9000 >run/mono.log 2>&1 &
started+=($!)
nginx -p "$PWD/" -c nginx.conf -e stderr
started+=(nginx)
for _ in $(seq 60); do
    curl -s -o /dev/null http://127.0.0.1:8080/CRM/CRMLogin.aspx && break
    sleep 1
done

if [ "$1" = test ]; then
    dotnet test tests
else
    echo "Serving http://127.0.0.1:8080/CRM/CRMDepartments.aspx (Ctrl+C stops it)"
    wait
fi

#!/usr/bin/env bash
# Installs what the page needs, starts MariaDB with the schema, builds the page and serves it on 127.0.0.1:8080
set -e
cd "$(dirname "$0")"
missing=""
for package in mono-devel mono-fastcgi-server4 nginx-light mariadb-server; do
    dpkg -s "$package" >/dev/null 2>&1 || missing="$missing $package"
done
if [ -n "$missing" ]; then
    apt-get update
    DEBIAN_FRONTEND=noninteractive apt-get install -y $missing
fi
service mariadb start
mysql -e "CREATE DATABASE IF NOT EXISTS inventory; CREATE USER IF NOT EXISTS 'inventory'@'localhost' IDENTIFIED BY 'inventory'; GRANT ALL ON inventory.* TO 'inventory'@'localhost';"
mysql inventory < src/App_Data/schema.sql
dotnet build src/App.vbproj
pkill -f fastcgi-mono-server4 || true
nginx -c "$PWD/nginx.conf" -s stop 2>/dev/null || true
MONO_IOMAP=all nohup fastcgi-mono-server4 "/applications=/:$PWD/src/" /socket=tcp:127.0.0.1:9000 >/tmp/inventory-fastcgi.log 2>&1 &
nginx -c "$PWD/nginx.conf"
url="http://127.0.0.1:8080/Inventory_TranferAndPrepareOrderDocument.aspx?InvenID=1&LangID=2&StaffID=2&StaffRoleID=2&DocumentTypeID=17"
for i in $(seq 60); do curl -sf -o /dev/null "$url" && break; sleep 2; done
echo "$url"

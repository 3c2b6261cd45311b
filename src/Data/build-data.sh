#!/bin/sh
# Builds the demo data folder from the SQL scripts beside this file: build-data.sh <dataDir> <exeDir>
set -e
src=$(cd "$(dirname "$0")" && pwd)
mkdir -p "$1" "$2/Reports"
data=$(cd "$1" && pwd)
exe=$(cd "$2" && pwd)
rm -rf "$data/MT_DBases" "$data/MT_Dbases" "$data/Projects" "$exe/Reports/EmptyLabels.Mdb"
mkdir "$data/MT_DBases" "$data/Projects"
ln -s MT_DBases "$data/MT_Dbases"
for db in Customer Transactions Tickets ZALVINIADonor Coupons MT_Project MT_Report; do
  sqlite3 -bail "$data/MT_DBases/$db.mdb" < "$src/$db.sql"
done
for p in "$src"/Projects/*.sql; do
  cat "$src/MT_Project.sql" "$p" | sqlite3 -bail "$data/Projects/$(basename "$p" .sql).mdb"
done
sqlite3 -bail "$exe/Reports/EmptyLabels.Mdb" < "$src/EmptyLabels.sql"
dm=$(printf '%s' "$data" | sed 's/[\\&|]/\\&/g')
sed -i "s|\(key=\"driveMap\"[[:space:]]*value=\"\)[^\"]*\"|\1$dm\"|" "$exe/ZALVINIA.config"

#!/usr/bin/env bash
# Starts the stand-ins for SATASSIST's two outside hosts on this machine:
# - the MySQL database server: the local MariaDB, with the database and user that src/App.config
#   names, loaded with src/SATAssist_DB.sql and stubs/seed.sql when the database is new;
# - the image web server: nginx on 127.0.0.1:8089 (stubs/nginx.conf), serving stubs/blank.gif at
#   every picture path of every problem in the database, from a copy in its run folder, so that
#   nginx's unprivileged worker need not enter the checkout.
# Run the program with http_proxy=http://127.0.0.1:8089 so that its image URLs reach nginx.
set -eu
here=$(cd "$(dirname "$0")" && pwd)
run=${SATASSIST_RUN:-/tmp/satassist}
mkdir -p "$run"

if ! mysqladmin ping --silent >/dev/null 2>&1; then
  service mariadb start >/dev/null
fi
for _ in $(seq 30); do mysqladmin ping --silent >/dev/null 2>&1 && break; sleep 1; done

if ! mysql -e "USE SATAssist_DB" 2>/dev/null; then
  mysql -e "CREATE DATABASE SATAssist_DB"
  mysql SATAssist_DB < "$here/../src/SATAssist_DB.sql"
  mysql SATAssist_DB < "$here/seed.sql"
fi
mysql -e "CREATE USER IF NOT EXISTS 'satassist'@'127.0.0.1' IDENTIFIED BY 'satassist';
          GRANT ALL ON SATAssist_DB.* TO 'satassist'@'127.0.0.1'"

rm -rf "$run/images"
cp "$here/blank.gif" "$run/blank.gif"
mysql -N SATAssist_DB -e "SELECT Test_Type, Topic_ID, Problem_ID FROM Problems" |
while read -r type topic id; do
  dir="$run/images/Problems_$type/$topic"
  mkdir -p "$dir/Answers"
  ln -sf "$run/blank.gif" "$dir/$id.gif"
  for letter in A B C D E; do ln -sf "$run/blank.gif" "$dir/Answers/$id$letter.gif"; done
done

if [ -f "$run/nginx.pid" ] && kill -0 "$(cat "$run/nginx.pid")" 2>/dev/null; then
  nginx -p "$run" -c "$here/nginx.conf" -s reload
else
  nginx -p "$run" -c "$here/nginx.conf"
fi

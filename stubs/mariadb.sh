#!/usr/bin/env bash
# Stand-in for the company's SQL Server: installs and starts MariaDB on 127.0.0.1 when needed,
# creates the database (erpco, or the name given) and the user erp (password erp) that the
# start's settings name, and loads the schema from src/schema.sql.
# A data folder that will not start (left half-written, say) is moved to /var/lib/mysql.old and made anew.
set -e
db=${1:-erpco}
command -v mariadbd >/dev/null || { apt-get update -q && DEBIAN_FRONTEND=noninteractive apt-get install -y -q mariadb-server; }
up() { for i in $(seq 30); do sleep 1; mysqladmin ping --silent >/dev/null 2>&1 && return; pgrep -x mariadbd >/dev/null || return 1; done; return 1; }
start() {
  mkdir -p /run/mysqld && chown mysql:mysql /run/mysqld
  [ -d /var/lib/mysql/mysql ] || mariadb-install-db --user=mysql >/dev/null
  chown -R mysql:mysql /var/lib/mysql
  (setsid mariadbd --user=mysql --bind-address=127.0.0.1 >/tmp/mariadb.log 2>&1 &)
  up
}
if ! mysqladmin ping --silent >/dev/null 2>&1; then
  start || { tail -n 20 /tmp/mariadb.log; pkill -x mariadbd || true; sleep 2
    rm -rf /var/lib/mysql.old; mv /var/lib/mysql /var/lib/mysql.old; mkdir -p /var/lib/mysql; start; }
fi
mysql -e "create database if not exists $db; create user if not exists 'erp'@'127.0.0.1' identified by 'erp';
  grant all on $db.* to 'erp'@'127.0.0.1';"
mysql "$db" < "$(dirname "$0")/../src/schema.sql"

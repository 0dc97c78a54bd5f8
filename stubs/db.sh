#!/usr/bin/env bash
# Stand-in for DNN's installer on SQL Server: a local MariaDB server holds database dbo, into
# which DNN's users (stubs/dnn.sql) and the module's install script are loaded with DNN's
# tokens replaced. Names longer than MariaDB's 64 characters are cut to 64, as the SqlHelper
# stand-in does.
set -euo pipefail
cd "$(dirname "$0")/.."
if [ ! -x /usr/sbin/mariadbd ]; then
  apt-get update
  DEBIAN_FRONTEND=noninteractive apt-get install -y mariadb-server
fi
mariadb-admin ping >/dev/null 2>&1 || service mariadb start
mariadb -e "DROP DATABASE IF EXISTS dbo; CREATE DATABASE dbo"
cat stubs/dnn.sql src/DynamicForms.sql | sed -e 's/{databaseOwner}/dbo./g' -e 's/{objectQualifier}/dnn_/g' \
  -e 's/\b\([A-Za-z0-9_]\{64\}\)[A-Za-z0-9_]\+/\1/g' | mariadb dbo

#!/bin/sh
# Makes the Energy Manager stand-in's databases (SQLite files in the OLE DB stand-in's format) with
# Debian's sqlite3 CLI (apt-get install sqlite3): EM.mdb from the schema and the sample data,
# BlankDatabase.mdb (what My.Resources.ResourceFiles.BlankDatabase embeds) from the schema alone.
set -e
cd "$(dirname "$0")"
rm -f EM.mdb BlankDatabase.mdb
cat EnergyManager-schema.sql EnergyManager-data.sql | sqlite3 -bail EM.mdb
sqlite3 -bail BlankDatabase.mdb < EnergyManager-schema.sql
sqlite3 EM.mdb VACUUM

#!/usr/bin/env bash
# Starts the databases, builds everything and runs every test: once on PostgreSQL, then the database
# tests again in a process of their own on MariaDB (the model chooses its engine once per process).
set -euo pipefail
cd "$(dirname "$0")/.."
bash scripts/start-databases.sh
dotnet test ContextManager.slnx
DATAACCESS_BACKEND=MYSQL dotnet test tests/DataAccessTests.vbproj --no-build --filter Category=Database

#!/usr/bin/env bash
# Starts the page (start.sh), loads the test data and runs the tests against the running page
set -e
cd "$(dirname "$0")"
./start.sh
mysql inventory < tests/data.sql
dotnet test tests

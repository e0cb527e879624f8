#!/usr/bin/env bash
# Builds every part into bin/ and runs all tests under Xvfb, with HOME in a scratch folder
# outside the repo (the parts write their hand-over files next to HOME). The test projects run one
# after the other, since they share those files.
set -euo pipefail
cd "$(dirname "$0")"
dotnet build Cydanor.sln
scratch=$(mktemp -d)
mkdir -p "$scratch/home"
HOME="$scratch/home" DOTNET_CLI_HOME="$scratch" xvfb-run -a dotnet test Cydanor.sln --no-build -m:1

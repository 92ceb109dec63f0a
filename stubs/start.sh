#!/bin/bash
# Builds GaijiInstaller and starts it under Mono. HOME (Fonts = ~/.fonts, AppData = ~/.config),
# TMPDIR and Mono's registry all lie in the scratch folder .run/, never in the real user's.
set -e
cd "$(dirname "$0")/.."
R=$PWD/.run
dotnet build src -o "$R/bin"
mkdir -p "$R/home/.fonts" "$R/tmp"
cd "$R/bin"
HOME=$R/home TMPDIR=$R/tmp MONO_REGISTRY_PATH=$R/registry MONO_IOMAP=all mono GaijiInstaller.exe

#!/bin/bash
# Builds GaijiInstaller and the stand-in for the IME's dictionary tool (stubs/imjpuexc), zips the
# stand-in gaiji files (stubs/gaiji) and serves them on 127.0.0.1:8080 with python3's http.server
# (the download server's stand-in), then starts the program under Mono and stops the server when it exits.
# HOME (Fonts = ~/.fonts, AppData = ~/.config), TMPDIR and Mono's registry lie in the scratch folder .run/.
set -e
cd "$(dirname "$0")/.."
R=$PWD/.run
dotnet build src -o "$R/bin"
dotnet build stubs/imjpuexc -o "$R/bin/IME/IMEJP"
# Mono runs the tool that the program names as IME\IMEJP\imjpuexc.exe (relative: SpecialFolder.System is
# empty) only when an executable file of that literal name exists; it then loads IME/IMEJP/imjpuexc.exe.
chmod +x "$R/bin/IME/IMEJP/imjpuexc.exe"
ln -sf IME/IMEJP/imjpuexc.exe "$R/bin/IME\\IMEJP\\imjpuexc.exe"
mkdir -p "$R/home/.fonts" "$R/tmp" "$R/www"
(cd stubs/gaiji && python3 -m zipfile -c "$R/www/gaiji.zip" *)
python3 -m http.server 8080 --bind 127.0.0.1 --directory "$R/www" &
trap "kill $!" EXIT
cd "$R/bin"
HOME=$R/home TMPDIR=$R/tmp MONO_REGISTRY_PATH=$R/registry MONO_IOMAP=all mono GaijiInstaller.exe

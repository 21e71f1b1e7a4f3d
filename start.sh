#!/usr/bin/env bash
# Builds FavPicsArtWork and its two stand-ins (stubs/), then starts the program on a fresh copy of
# the sample library, with the image-search stand-in on 127.0.0.1:8089 as its web proxy.
set -e
top=$(cd "$(dirname "$0")" && pwd)
out="$top/out"
for project in src/FavPicsArtWork.vbproj stubs/iTunes/iTunes.vbproj; do
  dotnet build "$top/$project" -nologo -v q -o "$out/app"
done
dotnet build "$top/stubs/ImageSearch/ImageSearch.vbproj" -nologo -v q -o "$out/search"
# The working folder: the library copy, and the folder named \ that formload reads as Program Files.
rm -rf "$out/run" && mkdir -p "$out/run"
cp -r "$top/stubs/sample/library" "$out/run/library"
cp -r "$top/stubs/sample/pictures" "$out/run/\\"
cd "$out/run"
mono "$out/search/ImageSearch.exe" "$top/stubs/sample/search" 8089 &
search=$!
trap 'kill $search' EXIT
sleep 1
ITUNES_LIBRARY="$out/run/library" http_proxy=http://127.0.0.1:8089 mono "$out/app/FavPicsArtWork.exe"

#!/bin/sh
# Shared part of the stand-ins for the GDAL*.BAT conversion scripts of ELTANEX (the real scripts
# are not in this repo). Not those scripts: each stand-in names its exchange files and the kind of
# conversion, and this hands the work on to GDAL's own gdaltransform (Debian gdal-bin), reading
# "x y" from GDAL/<in> beside the script and writing "x y" to GDAL/<out>.
#   gdal-standin.sh <in> <out> UTMGEO <projected EPSG>    projected -> its own geographic CRS (lon lat)
#   gdal-standin.sh <in> <out> GEOUTM <projected EPSG>    geographic of that CRS (lon lat) -> projected
#   gdal-standin.sh <in> <out> UTMUTM <EPSG from> <EPSG to>
in="$1"; out="$2"; kind="$3"; shift 3
geogcs() {
  # The GEOGCS[...] clause of a projected CRS, from gdalsrsinfo's WKT1.
  gdalsrsinfo -o wkt1 "EPSG:$1" | tr -d '\n' | awk '{ i = index($0, "GEOGCS["); s = substr($0, i); d = 0
    for (k = 1; k <= length(s); k++) { c = substr(s, k, 1); if (c == "[") d++; if (c == "]" && --d == 0) { print substr(s, 1, k); exit } } }'
}
case "$kind" in
  UTMGEO) src="EPSG:$1"; dst="$(geogcs "$1")" ;;
  GEOUTM) src="$(geogcs "$1")"; dst="EPSG:$1" ;;
  *)      src="EPSG:$1"; dst="EPSG:$2" ;;
esac
rm -f "GDAL/$out"
gdaltransform -s_srs "$src" -t_srs "$dst" -output_xy < "GDAL/$in" > "GDAL/$out"

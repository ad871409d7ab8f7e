#!/bin/sh
# Stand-in for GDAL3-UTMGEO.BAT (ELTANEX FCUTMGEO4): see gdal-standin.sh.
cd "$(dirname "$0")" && exec /bin/sh ./gdal-standin.sh UTMGEO3-UTM.TXT UTMGEO3-GEOX.TXT UTMGEO "$@"

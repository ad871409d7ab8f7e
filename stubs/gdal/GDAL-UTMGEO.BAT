#!/bin/sh
# Stand-in for GDAL-UTMGEO.BAT (ELTANEX FCUTMGEO3): see gdal-standin.sh.
cd "$(dirname "$0")" && exec /bin/sh ./gdal-standin.sh UTMGEO-UTM.TXT UTMGEO-GEOX.TXT UTMGEO "$@"

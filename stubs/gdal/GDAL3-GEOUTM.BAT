#!/bin/sh
# Stand-in for GDAL3-GEOUTM.BAT (ELTANEX FCGEOUTM4): see gdal-standin.sh.
cd "$(dirname "$0")" && exec /bin/sh ./gdal-standin.sh GEOUTM3-GEO.TXT GEOUTM3-UTMX.TXT GEOUTM "$@"

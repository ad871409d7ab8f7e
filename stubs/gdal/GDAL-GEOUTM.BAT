#!/bin/sh
# Stand-in for GDAL-GEOUTM.BAT (ELTANEX FCGEOUTM3): see gdal-standin.sh.
cd "$(dirname "$0")" && exec /bin/sh ./gdal-standin.sh GEOUTM-GEO.TXT GEOUTM-UTMX.TXT GEOUTM "$@"

#!/bin/sh
# Stand-in for GDAL3-UTMUTM.BAT (ELTANEX FCUTMUTM4): see gdal-standin.sh.
cd "$(dirname "$0")" && exec /bin/sh ./gdal-standin.sh UTMUTM3-IN.TXT UTMUTM3-OUT.TXT UTMUTM "$@"

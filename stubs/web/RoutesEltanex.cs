// Stand-in routes for the web services that ELTANEX's Lisp functions reach (not those services):
// - the elevation service (IMPALTGH): the elevation of each requested point, interpolated in a
//   small terrain grid held here (made-up values, 0.25 degree spacing);
// - the static map image (FIMGIMP downloads it): an image of the requested size, centre and zoom
//   whose pixels are shaded from that same grid;
// - the magnetic declination calculator (FCDECLINA): the declination of the dipole part of the
//   WMM2025 model (its degree-1 coefficients and their yearly change), at the requested point and date.
// A Google Maps request (elevation, static map) without a key is refused as the real service refuses it.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Globalization;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace WebStandIn
{
    public static class RoutesEltanex
    {
        private static readonly CultureInfo Inv = CultureInfo.InvariantCulture;

        // Terrain grid: rows from north (-23.00) to south (-24.00), columns from west (-47.00) to east (-46.00).
        private const double GridNorth = -23.0, GridWest = -47.0, GridStep = 0.25;
        private static readonly double[,] Grid =
        {
            { 742.0, 768.5, 801.0, 779.5, 735.0 },
            { 715.5, 760.0, 824.5, 812.0, 760.5 },
            { 690.0, 731.5, 905.0, 870.5, 702.0 },
            { 402.5, 588.0, 811.5, 420.0, 95.5 },
            { 12.0, 48.5, 130.0, 22.5, 0.0 }
        };

        // Elevation by bilinear interpolation in the grid; NaN outside it.
        private static double Elevation(double lat, double lon)
        {
            double r = (GridNorth - lat) / GridStep, c = (lon - GridWest) / GridStep;
            int rows = Grid.GetLength(0), cols = Grid.GetLength(1);
            if (r < 0 || c < 0 || r > rows - 1 || c > cols - 1) return double.NaN;
            int r0 = Math.Min((int)r, rows - 2), c0 = Math.Min((int)c, cols - 2);
            double fr = r - r0, fc = c - c0;
            double top = Grid[r0, c0] * (1 - fc) + Grid[r0, c0 + 1] * fc;
            double bottom = Grid[r0 + 1, c0] * (1 - fc) + Grid[r0 + 1, c0 + 1] * fc;
            return top * (1 - fr) + bottom * fr;
        }

        [Route("maps.googleapis.com/maps/api/elevation/xml")]
        public static Response ElevationXml(Request request)
        {
            var xml = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<ElevationResponse>\n");
            string key = request.Query["key"], locations = request.Query["locations"];
            if (string.IsNullOrEmpty(key))
                return Response.Text(xml + " <status>REQUEST_DENIED</status>\n <error_message>The provided API key is invalid.</error_message>\n</ElevationResponse>\n", 200, "application/xml; charset=UTF-8");
            var results = new StringBuilder();
            string status = "OK";
            foreach (string location in (locations ?? "").Split('|'))
            {
                string[] parts = location.Split(',');
                double lat, lon;
                if (parts.Length != 2 || !double.TryParse(parts[0], NumberStyles.Float, Inv, out lat) || !double.TryParse(parts[1], NumberStyles.Float, Inv, out lon))
                {
                    status = "INVALID_REQUEST";
                    break;
                }
                double h = Elevation(lat, lon);
                // A point outside the grid gets no result and sets the status to
                // DATA_NOT_AVAILABLE, while the other points are still answered. The real
                // Elevation API gives an elevation for any point on Earth.
                if (double.IsNaN(h)) { status = "DATA_NOT_AVAILABLE"; continue; }
                results.AppendFormat(Inv, " <result>\n  <location>\n   <lat>{0}</lat>\n   <lng>{1}</lng>\n  </location>\n  <elevation>{2:0.0000000}</elevation>\n  <resolution>{3:0.000000}</resolution>\n </result>\n",
                    lat, lon, h, GridStep * 111320.0);
            }
            if (status == "INVALID_REQUEST")
                return Response.Text(xml + " <status>INVALID_REQUEST</status>\n <error_message>Invalid request. Invalid 'locations' parameter.</error_message>\n</ElevationResponse>\n", 200, "application/xml; charset=UTF-8");
            return Response.Text(xml + " <status>" + status + "</status>\n" + results + "</ElevationResponse>\n", 200, "application/xml; charset=UTF-8");
        }

        [Route("maps.googleapis.com/maps/api/staticmap")]
        public static Response StaticMap(Request request)
        {
            if (string.IsNullOrEmpty(request.Query["key"]))
                return Response.Text("The Google Maps Platform server rejected your request. The provided API key is invalid.", 403, "text/plain");
            // Only key, center, size, zoom, scale and format are read. Markers, path, maptype and
            // the other Static Maps parameters are ignored, and a center given as a place name,
            // which Google accepts, is refused here.
            string[] center = (request.Query["center"] ?? "").Split(',');
            string[] size = (request.Query["size"] ?? "").ToLowerInvariant().Split('x');
            double lat, lon; int zoom, w, h, scale;
            if (center.Length != 2 || size.Length != 2 || !double.TryParse(center[0], NumberStyles.Float, Inv, out lat) || !double.TryParse(center[1], NumberStyles.Float, Inv, out lon)
                || !int.TryParse(request.Query["zoom"], out zoom) || !int.TryParse(size[0], out w) || !int.TryParse(size[1], out h) || w < 1 || h < 1 || w > 640 || h > 640)
                return Response.Text("The Google Maps Platform server rejected your request. Invalid request.", 400, "text/plain");
            if (!int.TryParse(request.Query["scale"] ?? "1", out scale) || scale < 1 || scale > 2) scale = 1;
            w *= scale; h *= scale;
            // Web Mercator world pixels at this zoom (and scale).
            double world = 256.0 * scale * Math.Pow(2, zoom);
            double cx = (lon + 180) / 360 * world;
            double cy = (1 - Math.Log(Math.Tan(Math.PI / 4 + lat * Math.PI / 360)) / Math.PI) / 2 * world;
            var pixels = new int[w * h];
            for (int j = 0; j < h; j++)
            {
                double py = cy - h / 2.0 + j;
                double plat = Math.Atan(Math.Sinh(Math.PI * (1 - 2 * py / world))) * 180 / Math.PI;
                for (int i = 0; i < w; i++)
                {
                    double plon = (cx - w / 2.0 + i) / world * 360 - 180;
                    double e = Elevation(plat, plon);
                    int v = double.IsNaN(e) ? 0 : (int)Math.Max(0, Math.Min(255, 40 + e / 1000 * 215));
                    pixels[j * w + i] = unchecked((int)0xFF000000) | (v / 3 << 16) | (v << 8) | (v / 2);
                }
            }
            using (var bitmap = new Bitmap(w, h, PixelFormat.Format32bppArgb))
            using (var stream = new MemoryStream())
            {
                BitmapData data = bitmap.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, PixelFormat.Format32bppArgb);
                for (int j = 0; j < h; j++) Marshal.Copy(pixels, j * w, data.Scan0 + j * data.Stride, w);
                bitmap.UnlockBits(data);
                // Any format that does not start with png gives JPEG, so a gif request gets a JPEG
                // image, unlike Google, which returns GIF.
                bool png = (request.Query["format"] ?? "png").StartsWith("png", StringComparison.OrdinalIgnoreCase);
                bitmap.Save(stream, png ? ImageFormat.Png : ImageFormat.Jpeg);
                return new Response { ContentType = png ? "image/png" : "image/jpeg", Body = stream.ToArray() };
            }
        }

        // Degree-1 (dipole) Gauss coefficients of WMM2025 in nT and their yearly change: g10, g11, h11.
        private static readonly double[] Dipole = { -29351.8, -1410.8, 4545.4 };
        private static readonly double[] DipoleSv = { 12.0, 9.7, -21.5 };

        [Route("www.ngdc.noaa.gov/geomag-web/calculators/calculatedeclination")]
        public static Response Declination(Request request)
        {
            double lat, lon, elevation = 0;
            if (!double.TryParse(request.Query["lat1"], NumberStyles.Float, Inv, out lat) || !double.TryParse(request.Query["lon1"], NumberStyles.Float, Inv, out lon))
                return Response.Text("Invalid latitude or longitude", 400, "text/plain");
            // Elevation is only echoed back in the reply. The dipole's declination does not depend
            // on it, while that of the full model used by the real calculator does.
            double.TryParse(request.Query["elevation"], NumberStyles.Float, Inv, out elevation);
            int year, month, day;
            DateTime today = DateTime.UtcNow;
            if (!int.TryParse(request.Query["startYear"], out year)) year = today.Year;
            if (!int.TryParse(request.Query["startMonth"], out month)) month = today.Month;
            if (!int.TryParse(request.Query["startDay"], out day)) day = today.Day;
            double date = year + (new DateTime(year, month, day).DayOfYear - 1) / (DateTime.IsLeapYear(year) ? 366.0 : 365.0);
            double t = date - 2025.0;
            double g10 = Dipole[0] + DipoleSv[0] * t, g11 = Dipole[1] + DipoleSv[1] * t, h11 = Dipole[2] + DipoleSv[2] * t;
            double theta = (90 - lat) * Math.PI / 180, phi = lon * Math.PI / 180;
            double north = -g10 * Math.Sin(theta) + (g11 * Math.Cos(phi) + h11 * Math.Sin(phi)) * Math.Cos(theta);
            double east = g11 * Math.Sin(phi) - h11 * Math.Cos(phi);
            double decl = Math.Atan2(east, north) * 180 / Math.PI;
            string format = (request.Query["resultFormat"] ?? "xml").ToLowerInvariant();
            if (format == "csv")
                return Response.Text(string.Format(Inv, "# Date in decimal years, Latitude, Longitude, Elevation km, Declination\n{0:0.00000},{1},{2},{3:0.00000},{4:0.00000}\n", date, lat, lon, elevation, decl), 200, "text/csv");
            if (format == "json")
                return Response.Text(string.Format(Inv, "{{\"result\":[{{\"date\":{0:0.00000},\"declination\":{4:0.00000},\"elevation\":{3:0.00000},\"latitude\":{1},\"longitude\":{2}}}]}}", date, lat, lon, elevation, decl));
            return Response.Text(string.Format(Inv, "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\n<maggridresult>\n  <result>\n    <date>{0:0.00000}</date>\n    <declination units=\"Deg\">{4:0.00000}</declination>\n    <elevation units=\"km\">{3:0.00000}</elevation>\n    <latitude units=\"Deg\">{1}</latitude>\n    <longitude units=\"Deg\">{2}</longitude>\n  </result>\n</maggridresult>\n", date, lat, lon, elevation, decl), 200, "application/xml");
        }
    }
}

// Stand-in routes for CONFRO2000SIG / CONFRO2000SIC (not the real services):
//  - the token-map API (POST .../api/MapaApi/solicitar-token): checks the JSON body it is sent and
//    answers {"token":..., "url":...} with a map address made from that body, or 400 when the body
//    lacks the document number or numeric coordinates;
//  - the map servers' WFS (geo.example SNCI/SIGEF, geoserver.car.gov.br sicar): GetFeature on the
//    few parcels held below, filtered by the request's typeName, CQL_FILTER (attr='value' [AND ...])
//    and maxFeatures, answered as a GeoJSON FeatureCollection; bad requests get an OGC exception.
// The parcels are made-up sample data in EPSG:4674 (longitude, latitude[, height]).
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;

namespace WebStandIn
{
    public static class RoutesConfro
    {
        private sealed class Parcel
        {
            public string Layer;
            public string Id;
            public string[] Properties; // name, value pairs; a value starting with "#" is a JSON number
            public string Coordinates;  // GeoJSON MultiPolygon coordinates
        }

        private static readonly Parcel[] Parcels =
        {
            new Parcel { Layer = "SNCI:SNCI-Brasil", Id = "SNCI-Brasil.101",
                Properties = new[] { "nome_imove", "FAZENDA BOA VISTA", "cod_imovel", "950.068.477.494-0", "num_certif", "080102000024-13",
                    "num_proces", "54170.001234/2004-11", "data_certi", "2004-07-15", "qtd_area_p", "#152.3471", "sr", "SR-06", "uf_municip", "MG-CURVELO" },
                Coordinates = "[[[[-44.4310,-18.7562],[-44.4188,-18.7571],[-44.4195,-18.7680],[-44.4322,-18.7667],[-44.4310,-18.7562]]]]" },
            new Parcel { Layer = "SNCI:SNCI-Brasil", Id = "SNCI-Brasil.102",
                Properties = new[] { "nome_imove", "SITIO SANTA LUZIA", "cod_imovel", "950.068.477.508-3", "num_certif", "080102000031-07",
                    "num_proces", "54170.004321/2005-02", "data_certi", "2005-03-02", "qtd_area_p", "#48.9002", "sr", "SR-06", "uf_municip", "MG-CURVELO" },
                Coordinates = "[[[[-44.4100,-18.7600],[-44.4050,-18.7600],[-44.4050,-18.7650],[-44.4100,-18.7650],[-44.4100,-18.7600]],"
                    + "[[-44.4080,-18.7620],[-44.4070,-18.7620],[-44.4070,-18.7630],[-44.4080,-18.7620]]]]" }, // with a hole
            new Parcel { Layer = "SIGEF:SIGEF-Brasil", Id = "SIGEF-Brasil.7001",
                Properties = new[] { "parcela_co", "3f6b2a10-8c4e-4d7a-9b1e-2a5c7d9e0f11", "rt", "JOAO P. SILVA", "art", "MG20230012345",
                    "situacao_i", "REGISTRADA", "codigo_imo", "950.068.477.494-0", "status", "CERTIFICADA", "nome_area", "FAZENDA BOA VISTA - GLEBA A",
                    "registro_m", "12345", "municipio_", "#3120904", "uf_id", "#31" },
                Coordinates = "[[[[-44.4310,-18.7562,712.4],[-44.4250,-18.7566,718.0],[-44.4256,-18.7675,705.2],[-44.4322,-18.7667,701.9],[-44.4310,-18.7562,712.4]]]]" },
            new Parcel { Layer = "SIGEF:SIGEF-Brasil", Id = "SIGEF-Brasil.7002",
                Properties = new[] { "parcela_co", "9a0c4e21-1b7d-4f3a-8e6c-5d2b1a0f9e33", "rt", "JOAO P. SILVA", "art", "MG20230012345",
                    "situacao_i", "NAO REGISTRADA", "codigo_imo", "950.068.477.494-0", "status", "CERTIFICADA", "nome_area", "FAZENDA BOA VISTA - GLEBA B",
                    "registro_m", "12346", "municipio_", "#3120904", "uf_id", "#31" },
                Coordinates = "[[[[-44.4250,-18.7566,718.0],[-44.4188,-18.7571,722.6],[-44.4195,-18.7680,709.9],[-44.4256,-18.7675,705.2],[-44.4250,-18.7566,718.0]]]]" },
            new Parcel { Layer = "sicar:sicar_imoveis_mg", Id = "sicar_imoveis_mg.55012",
                Properties = new[] { "cod_imovel", "MG-3120904-6E1B3A2C9D8F4E7A8B6C5D4E3F2A1B0C", "status_imovel", "AT", "area", "#152.4120",
                    "condicao", "Aguardando analise", "uf", "MG", "municipio", "Curvelo", "m_fiscal", "#5.0803", "tipo_imovel", "IRU" },
                Coordinates = "[[[[-44.4310,-18.7562],[-44.4188,-18.7571],[-44.4195,-18.7680],[-44.4322,-18.7667],[-44.4310,-18.7562]]]]" },
            new Parcel { Layer = "sicar:sicar_imoveis_sp", Id = "sicar_imoveis_sp.90331",
                Properties = new[] { "cod_imovel", "SP-3550308-0F9E8D7C6B5A49382716A5B4C3D2E1F0", "status_imovel", "PE", "area", "#12.0075",
                    "condicao", "Analisado", "uf", "SP", "municipio", "Sao Paulo", "m_fiscal", "#2.4015", "tipo_imovel", "IRU" },
                Coordinates = "[[[[-46.7001,-23.8002],[-46.6950,-23.8002],[-46.6950,-23.8050],[-46.7001,-23.8050],[-46.7001,-23.8002]]],"
                    + "[[[-46.6900,-23.8002],[-46.6850,-23.8002],[-46.6850,-23.8050],[-46.6900,-23.8002]]]]" }, // two parts
        };

        [Route("api.example/api/mapaapi/solicitar-token")]
        [Route("api-mapas.example/api/mapaapi/solicitar-token")]
        public static Response SolicitarToken(Request request)
        {
            if (request.Method != "POST") return Response.Text("{\"message\":\"use POST\"}", 405);
            string doc = JsonString(request.Body, "cpfCnpj");
            string lat = JsonNumber(request.Body, "latitude");
            string lon = JsonNumber(request.Body, "longitude");
            string uf = JsonString(request.Body, "uf");
            string digits = new string((doc ?? "").Where(char.IsDigit).ToArray());
            if (digits.Length != 11 && digits.Length != 14)
                return Response.Text("{\"message\":\"cpfCnpj invalido\"}", 400);
            if (lat == null || lon == null)
                return Response.Text("{\"message\":\"latitude/longitude invalidas\"}", 400);
            string token;
            using (var sha = SHA1.Create())
                token = BitConverter.ToString(sha.ComputeHash(Encoding.UTF8.GetBytes(digits + "|" + lat + "|" + lon + "|" + uf))).Replace("-", "").Substring(0, 24).ToLowerInvariant();
            string url = "https://" + request.Host + "/mapa?token=" + token + "&lat=" + lat + "&lon=" + lon + (uf == null ? "" : "&uf=" + Uri.EscapeDataString(uf));
            return Response.Text("{\"token\":\"" + token + "\",\"url\":\"" + url + "\"}");
        }

        [Route("geo.example/geoserver/*")]
        [Route("geoserver.car.gov.br/geoserver/*")]
        public static Response Wfs(Request request)
        {
            var q = request.Query;
            // Only WFS GetFeature is answered. A real GeoServer also serves GetCapabilities,
            // DescribeFeatureType and its other WFS requests, which this stub turns away with an
            // exception.
            if (!"WFS".Equals(q["service"], StringComparison.OrdinalIgnoreCase) || !"GetFeature".Equals(q["request"], StringComparison.OrdinalIgnoreCase))
                return OgcError("OperationNotSupported", "only WFS GetFeature is served here");
            // GeoServer answers GetFeature in GML by default and in several other formats. This
            // stub serves only GeoJSON and refuses any other outputFormat, including a request
            // that gives none.
            if (!(q["outputFormat"] ?? "").StartsWith("application/json", StringComparison.OrdinalIgnoreCase))
                return OgcError("InvalidParameterValue", "outputFormat must be application/json");
            string typeName = q["typeName"] ?? q["typeNames"] ?? "";
            string[] path = request.Path.Trim('/').Split('/'); // geoserver/<workspace>/ows
            if (path.Length == 3 && !typeName.StartsWith(path[1] + ":", StringComparison.OrdinalIgnoreCase))
                return OgcError("InvalidParameterValue", "Feature type " + typeName + " unknown");
            var layer = Parcels.Where(p => p.Layer.Equals(typeName, StringComparison.OrdinalIgnoreCase)).ToList();
            if (layer.Count == 0) return OgcError("InvalidParameterValue", "Feature type " + typeName + " unknown");
            var tests = new List<KeyValuePair<string, string>>();
            string filter = q["CQL_FILTER"];
            // Only equality terms joined by AND are understood. GeoServer parses full CQL/ECQL
            // (OR, LIKE, other comparisons, spatial filters), and this stub rejects all of those
            // as unparsable.
            if (!string.IsNullOrEmpty(filter) && !ParseCql(filter, tests))
                return OgcError("InvalidParameterValue", "Could not parse CQL filter list: " + filter);
            int max;
            if (!int.TryParse(q["maxFeatures"] ?? q["count"], NumberStyles.Integer, CultureInfo.InvariantCulture, out max) || max <= 0) max = int.MaxValue;
            // Values are compared as text, so a number must be written exactly as it is held.
            // qtd_area_p = 152.3471 matches, but 152.34710 does not, whereas GeoServer compares a
            // numeric attribute by value.
            var found = layer.Where(p => tests.All(t => Value(p, t.Key) == t.Value)).Take(max).ToList();

            var json = new StringBuilder("{\"type\":\"FeatureCollection\",\"features\":[");
            for (int i = 0; i < found.Count; i++)
            {
                var p = found[i];
                if (i > 0) json.Append(',');
                json.Append("{\"type\":\"Feature\",\"id\":\"").Append(p.Id).Append("\",\"geometry\":{\"type\":\"MultiPolygon\",\"coordinates\":")
                    .Append(p.Coordinates).Append("},\"geometry_name\":\"geom\",\"properties\":{");
                for (int k = 0; k < p.Properties.Length; k += 2)
                {
                    if (k > 0) json.Append(',');
                    string v = p.Properties[k + 1];
                    json.Append('"').Append(p.Properties[k]).Append("\":").Append(v.StartsWith("#") ? v.Substring(1) : "\"" + v + "\"");
                }
                json.Append("}}");
            }
            // All three counts give the number of features returned. GeoServer's numberMatched
            // counts every matching feature, including those cut off by maxFeatures.
            json.Append("],\"totalFeatures\":").Append(found.Count).Append(",\"numberMatched\":").Append(found.Count)
                .Append(",\"numberReturned\":").Append(found.Count)
                .Append(",\"crs\":{\"type\":\"name\",\"properties\":{\"name\":\"urn:ogc:def:crs:EPSG::4674\"}}}");
            return Response.Text(json.ToString());
        }

        private static string Value(Parcel p, string name)
        {
            for (int k = 0; k < p.Properties.Length; k += 2)
                if (p.Properties[k].Equals(name, StringComparison.OrdinalIgnoreCase))
                    return p.Properties[k + 1].TrimStart('#');
            return null;
        }

        // attr = 'text' | attr = number, joined by AND (a quote inside text is doubled).
        private static bool ParseCql(string filter, List<KeyValuePair<string, string>> tests)
        {
            var term = new Regex(@"\G\s*(\w+)\s*=\s*(?:'((?:[^']|'')*)'|(-?\d+(?:\.\d+)?))\s*(AND\b|$)", RegexOptions.IgnoreCase);
            int at = 0;
            while (at < filter.Length)
            {
                Match m = term.Match(filter, at);
                if (!m.Success) return false;
                tests.Add(new KeyValuePair<string, string>(m.Groups[1].Value, m.Groups[2].Success ? m.Groups[2].Value.Replace("''", "'") : m.Groups[3].Value));
                at = m.Index + m.Length;
                if (m.Groups[4].Value.Length == 0) break;
            }
            return tests.Count > 0;
        }

        private static Response OgcError(string code, string text)
        {
            return Response.Text("<?xml version=\"1.0\" ?><ServiceExceptionReport version=\"1.2.0\"><ServiceException code=\"" + code + "\">" +
                System.Security.SecurityElement.Escape(text) + "</ServiceException></ServiceExceptionReport>", 400, "application/xml");
        }

        private static string JsonString(string body, string key)
        {
            Match m = Regex.Match(body ?? "", "\"" + key + "\"\\s*:\\s*\"((?:[^\"\\\\]|\\\\.)*)\"");
            return m.Success ? m.Groups[1].Value : null;
        }

        private static string JsonNumber(string body, string key)
        {
            Match m = Regex.Match(body ?? "", "\"" + key + "\"\\s*:\\s*(-?\\d+(?:\\.\\d+)?(?:[eE][-+]?\\d+)?)\\s*[,}]");
            return m.Success ? m.Groups[1].Value : null;
        }
    }
}

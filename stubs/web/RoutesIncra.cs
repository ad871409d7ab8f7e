// Stand-in routes for the cloud records API that MEMORIALINCRA's FORMBD calls (cadastro-api, not
// that service): property (imoveis), owner (proprietarios) and technician (resptecs) records held in
// memory, one partition per customer key "cpj" (the customer's CPF/CNPJ, or the shared trial key).
//   GET    api/<kind>/<cpj>  the partition's records, as a JSON array
//   PUT    api/<kind>/<id>   saves the JSON record in its "cpj" partition: id 0 adds it, another id
//                            replaces that record; a name already used by another record of the
//                            partition is refused with Id 0 in the reply; otherwise the saved record
//   DELETE api/<kind>/<id>   removes the record (404 when there is none)
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web.Script.Serialization;

namespace WebStandIn
{
    public static class RoutesIncra
    {
        private static readonly Dictionary<string, string> NameField = new Dictionary<string, string>
        {
            { "imoveis", "imovel" }, { "proprietarios", "proprieta" }, { "resptecs", "respetec" }
        };
        private static readonly Dictionary<string, List<Dictionary<string, object>>> Records =
            new Dictionary<string, List<Dictionary<string, object>>>();
        private static int _lastId;
        private static readonly JavaScriptSerializer Json = new JavaScriptSerializer();

        [Route("cadastro-api.example/api/*")]
        public static Response Api(Request request)
        {
            string[] parts = request.Path.Trim('/').Split('/');
            if (parts.Length != 3 || !NameField.ContainsKey(parts[1].ToLowerInvariant()))
                return Response.Text("not found", 404, "text/plain");
            string kind = parts[1].ToLowerInvariant(), key = Uri.UnescapeDataString(parts[2]);
            lock (Records)
            {
                List<Dictionary<string, object>> list;
                if (!Records.TryGetValue(kind, out list)) Records[kind] = list = new List<Dictionary<string, object>>();
                switch (request.Method.ToUpperInvariant())
                {
                    case "GET":
                        return Response.Text(Json.Serialize(list.Where(r => Text(r, "cpj") == key).ToList()));
                    case "PUT":
                        return Save(list, NameField[kind], ToId(key), Json.Deserialize<Dictionary<string, object>>(request.Body));
                    case "DELETE":
                        var found = list.FirstOrDefault(r => ToId(r["Id"]) == ToId(key));
                        if (found == null) return Response.Text("not found", 404, "text/plain");
                        list.Remove(found);
                        return Response.Text(Json.Serialize(found));
                }
            }
            return Response.Text("method not allowed", 405, "text/plain");
        }

        private static Response Save(List<Dictionary<string, object>> list, string nameField, int id, Dictionary<string, object> record)
        {
            string cpj = Text(record, "cpj"), name = Text(record, nameField);
            var existing = id == 0 ? null : list.FirstOrDefault(r => ToId(r["Id"]) == id && Text(r, "cpj") == cpj);
            bool taken = list.Any(r => r != existing && Text(r, "cpj") == cpj &&
                string.Equals(Text(r, nameField).Trim(), name.Trim(), StringComparison.OrdinalIgnoreCase));
            if (taken)
            {
                record["Id"] = 0;
                return Response.Text(Json.Serialize(record));
            }
            record["Id"] = existing != null ? id : ++_lastId;
            if (existing != null) list[list.IndexOf(existing)] = record;
            else list.Add(record);
            return Response.Text(Json.Serialize(record));
        }

        private static string Text(Dictionary<string, object> record, string field)
        {
            object value;
            return record.TryGetValue(field, out value) && value != null ? Convert.ToString(value) : "";
        }

        private static int ToId(object value)
        {
            int id;
            return int.TryParse(Convert.ToString(value), out id) ? id : -1;
        }
    }
}

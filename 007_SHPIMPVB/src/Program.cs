/*
 * Converts a shapefile into a semicolon-separated text listing of its features, attributes and
 * coordinates. Main takes the input and output paths and hands them to ExportShpToTxt. That method
 * checks that the companion .shx and .dbf files exist, then calls ReadShapefile. ReadShapefile
 * parses each geometry record and pairs it, by position, with a row that ReadDbf decoded from the
 * .dbf. The export then names the geometry kind with DetectKind and writes a header, followed by a
 * block of attributes (formatted by FormatDbfValue) and coordinates for each feature, or for each
 * point when the kind is a point type.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Globalization;
using System.Text;

namespace SHPIMPVB
{
    internal static class Program
    {
        [STAThread]
        static void Main(string[] args)
        {
            try
            {
                // With no arguments only the usage line is printed and nothing is read or written.
                if (args.Length < 1)
                {
                    Console.WriteLine("Uso: A-SHPIMPVB.exe <arquivo.shp> [arquivo_saida.txt]");
                    return;
                }

                string shpPath = args[0];
                // By default the output sits beside the input with only the extension changed, so
                // "C:\a\roads.shp" becomes "C:\a\roads.TXT".
                string outPath = args.Length >= 2 ? args[1] : Path.ChangeExtension(shpPath, ".TXT");

                ExportShpToTxt(shpPath, outPath);
                Console.WriteLine("OK. Gerado: " + outPath);
            }
            catch (Exception ex)
            {
                // Any failure (missing file, bad code page, truncated data) ends here as a
                // one-line message and is not rethrown.
                Console.WriteLine("ERRO: " + ex.Message);
            }
        }

        static void ExportShpToTxt(string shpPath, string outPath)
        {
            ValidateShapefileSet(shpPath);

            List<ShpFeatureImp> features = ReadShapefile(shpPath);
            // An empty list means every record was a null shape or of an unsupported type, so no
            // output file is written.
            if (features.Count == 0)
            {
                Console.WriteLine("Shapefile vazio (sem geometria).");
                return;
            }

            string kind = DetectKind(features);
            Console.WriteLine("Tipo detectado: " + kind);

            var sb = new StringBuilder(1 << 16);
            // For point kinds each point becomes its own record, so the count comes from the
            // points. For every other kind there is one record per feature.
            int totalRegistros = kind.StartsWith("shpPoint", StringComparison.OrdinalIgnoreCase)
                ? CountPointRecords(features)
                : features.Count;

            sb.AppendLine("* SHAPE TIPO;" + kind);
            sb.AppendLine("* REGISTROS;" + totalRegistros.ToString(CultureInfo.InvariantCulture));

            int regId = 0;

            // Points take a separate path because each point is written as a standalone record
            // carrying a single part and a single point.
            if (kind.StartsWith("shpPoint", StringComparison.OrdinalIgnoreCase))
            {
                foreach (var feat in features)
                {
                    // Point features hold exactly one point in their first part, so this loop runs
                    // once per feature.
                    foreach (var xyz in feat.Parts[0])
                    {
                        regId++;
                        sb.AppendLine("** REGISTRO;" + regId.ToString(CultureInfo.InvariantCulture));
                        // The attributes are written in the dictionary's enumeration order, which
                        // here follows the .dbf field order used when the row was built.
                        foreach (var kv in feat.Attributes)
                            sb.AppendLine("** " + kv.Key + ";" + FormatDbfValue(kv.Value));

                        sb.AppendLine("** PARTES;1");
                        sb.AppendLine("** PARTE;1");
                        sb.AppendLine("** PONTOS;1");

                        double x = xyz[0];
                        double y = xyz[1];
                        double z = xyz.Length > 2 ? xyz[2] : 0.0;
                        // The point index and part number are fixed at "00001" and "01", because a
                        // point record never has more than one of either. Coordinates use up to
                        // ten decimals with no trailing zeros, so 2.0 prints as "2" and 1.25
                        // prints as "1.25".
                        sb.AppendLine(string.Format(CultureInfo.InvariantCulture, "*** {0};{1};{2};{3};01",
                            "00001", x.ToString("0.##########", CultureInfo.InvariantCulture), y.ToString("0.##########", CultureInfo.InvariantCulture),
                            z.ToString("0.##########", CultureInfo.InvariantCulture)));
                    }
                }
                // UTF8Encoding(false) writes UTF-8 without a byte-order mark. Returning here keeps
                // the point output from falling through into the polyline path.
                File.WriteAllText(outPath, sb.ToString(), new UTF8Encoding(false));
                return;
            }

            // Linha/Polígono (ou outros tipos usados como polilinha nas saídas)
            foreach (var feat in features)
            {
                regId++;
                sb.AppendLine("** REGISTRO;" + regId.ToString(CultureInfo.InvariantCulture));
                foreach (var kv in feat.Attributes)
                    sb.AppendLine("** " + kv.Key + ";" + FormatDbfValue(kv.Value));

                sb.AppendLine("** PARTES;" + feat.Parts.Count.ToString(CultureInfo.InvariantCulture));

                for (int p = 0; p < feat.Parts.Count; p++)
                {
                    int parteNum = p + 1;
                    List<double[]> pts = feat.Parts[p];

                    sb.AppendLine("** PARTE;" + parteNum.ToString(CultureInfo.InvariantCulture));
                    sb.AppendLine("** PONTOS;" + pts.Count.ToString(CultureInfo.InvariantCulture));

                    for (int i = 0; i < pts.Count; i++)
                    {
                        double[] c = pts[i];
                        double x = c[0], y = c[1];
                        double z = c.Length > 2 ? c[2] : 0.0;

                        // The point index restarts at 1 in each part and is padded to five digits,
                        // while the part number is padded to two. For example, the third point of
                        // the second part prints as "*** 00003;x;y;z;02".
                        sb.AppendLine(string.Format(CultureInfo.InvariantCulture, "*** {0};{1};{2};{3};{4}",
                            (i + 1).ToString("00000", CultureInfo.InvariantCulture),
                            x.ToString("0.##########", CultureInfo.InvariantCulture),
                            y.ToString("0.##########", CultureInfo.InvariantCulture),
                            z.ToString("0.##########", CultureInfo.InvariantCulture),
                            parteNum.ToString("00", CultureInfo.InvariantCulture)));
                    }
                }
            }

            File.WriteAllText(outPath, sb.ToString(), new UTF8Encoding(false));
        }

        // ---------------------------
        // SHAPEFILE READER (mínimo)
        // ---------------------------
        static List<ShpFeatureImp> ReadShapefile(string shpPath)
        {
            var result = new List<ShpFeatureImp>();

            string dir = Path.GetDirectoryName(shpPath);
            string baseName = Path.GetFileNameWithoutExtension(shpPath);
            string dbfPath = Path.Combine(dir, baseName + ".dbf");

            // All .dbf rows are read up front so that shapes can look them up by record position.
            var dbfRows = ReadDbf(dbfPath);

            using (var br = new BinaryReader(File.OpenRead(shpPath)))
            {
                // This skips the fixed 100-byte main file header of the shapefile format.
                br.BaseStream.Seek(100, SeekOrigin.Begin);

                int recordIndex = 0;
                // Each record starts with an 8-byte big-endian header, so reading stops once fewer
                // bytes than that header remain.
                while (br.BaseStream.Position < br.BaseStream.Length - 8)
                {
                    // The record number is read only to move past it. Pairing with .dbf rows uses
                    // recordIndex instead.
                    int recNumberBE = ReadInt32BE(br);
                    // The shapefile stores content length in 16-bit words, so a value of 10 means
                    // 20 bytes.
                    int contentLenBytes = ReadInt32BE(br) * 2;
                    // A zero or negative length cannot be a valid record, so reading stops rather
                    // than looping in place.
                    if (contentLenBytes <= 0) break;
                    long contentStartPos = br.BaseStream.Position;
                    // Unlike the record header, the shape type and all geometry fields are
                    // little-endian, which matches BinaryReader.
                    int shapeType = br.ReadInt32();

                    var feat = new ShpFeatureImp();
                    // DBF rows are paired with shapes by position. Deleted DBF rows keep their
                    // place in dbfRows with no attributes, and a shape with no matching row gets
                    // an empty attribute set.
                    feat.Attributes = (recordIndex < dbfRows.Count) ? dbfRows[recordIndex] : new Dictionary<string, object>();

                    switch (shapeType)
                    {
                        // A null shape yields no feature but still uses up a .dbf row, because
                        // recordIndex advances after the switch.
                        case 0: // NullShape
                            break;

                        case 1: // Point
                        case 11: // PointZ
                        case 21: // PointM
                        {
                            double x = br.ReadDouble();
                            double y = br.ReadDouble();
                            double z = 0.0;
                            // Only PointZ carries a Z value. For PointM the trailing M value is
                            // skipped by the seek after the switch.
                            if (shapeType == 11) z = br.ReadDouble(); // Z
                                                                      // M ignorado

                            var pts = new List<double[]> { new double[] { x, y, z } };
                            feat.Parts.Add(pts);
                            feat.Kind = "POINT";
                            result.Add(feat);
                            break;
                        }

                        case 3:  // PolyLine
                        case 13: // PolyLineZ
                        case 23: // PolyLineM
                        {
                            ReadPolyGeometry(br, shapeType, feat);
                            feat.Kind = "POLYLINE";
                            result.Add(feat);
                            break;
                        }

                        case 5:  // Polygon
                        case 15:
                        case 25:
                        {
                            ReadPolyGeometry(br, shapeType, feat);
                            feat.Kind = "POLYGON";
                            result.Add(feat);
                            break;
                        }

                        default:
                            // ignora tipos não suportados sem quebrar leitura
                            br.BaseStream.Seek(contentStartPos + contentLenBytes, SeekOrigin.Begin);
                            // Unsupported records still advance recordIndex so the shapes that
                            // follow stay paired with the right .dbf rows.
                            recordIndex++;
                            continue;
                    }

                    // próximo registro no início do próximo
                    br.BaseStream.Seek(contentStartPos + contentLenBytes, SeekOrigin.Begin);
                    recordIndex++;
                }
            }

            return result;
        }

        /// <summary>
        /// Fills feat.Parts from a PolyLine or Polygon record body, with the stream positioned just
        /// after the shape type.
        /// </summary>
        static void ReadPolyGeometry(BinaryReader br, int shapeType, ShpFeatureImp feat)
        {
            // Bounding box (4 doubles)
            br.ReadDouble(); br.ReadDouble(); br.ReadDouble(); br.ReadDouble();

            int numParts = br.ReadInt32();
            int numPoints = br.ReadInt32();

            // partIdx holds the index of each part's first point within the shared point array.
            int[] partIdx = new int[numParts];
            for (int i = 0; i < numParts; i++) partIdx[i] = br.ReadInt32();

            var pts = new double[numPoints][];
            for (int i = 0; i < numPoints; i++)
            {
                double x = br.ReadDouble();
                double y = br.ReadDouble();
                // Z defaults to 0 so that shapes without Z still produce three coordinates.
                pts[i] = new double[] { x, y, 0.0 };
            }

            // Only types 13 and 15 carry a Z block, placed after all XY pairs. The M block of the
            // 23 and 25 types is not read here, and the caller's seek skips it.
            bool hasZ = (shapeType == 13 || shapeType == 15);
            if (hasZ)
            {
                // Z range
                br.ReadDouble(); br.ReadDouble();
                for (int i = 0; i < numPoints; i++)
                    pts[i][2] = br.ReadDouble();
            }

            // Reconstrói partes
            for (int p = 0; p < numParts; p++)
            {
                int start = partIdx[p];
                // A part runs up to the next part's start, and the last part runs to numPoints.
                // With partIdx {0, 4} and 7 points, part 1 gets points 0–3 and part 2 gets points
                // 4–6.
                int end = (p < numParts - 1) ? partIdx[p + 1] : numPoints;

                var pl = new List<double[]>();
                for (int i = start; i < end; i++)
                    pl.Add(pts[i]);

                feat.Parts.Add(pl);
            }
        }

        /// <summary>
        /// Returns one dictionary per .dbf record, in file order, keyed by field name. A missing
        /// file yields an empty list, which gives every shape empty attributes.
        /// </summary>
        static List<Dictionary<string, object>> ReadDbf(string dbfPath)
        {
            var rows = new List<Dictionary<string, object>>();
            if (!File.Exists(dbfPath)) return rows;

            using (var br = new BinaryReader(File.OpenRead(dbfPath), Encoding.ASCII))
            {
                // Header 32 bytes
                byte version = br.ReadByte();
                byte yy = br.ReadByte();
                byte mm = br.ReadByte();
                byte dd = br.ReadByte();
                // The record count and lengths in a dBase header are little-endian, unlike the
                // shapefile's record headers.
                int recordCount = br.ReadInt32();
                short headerLen = br.ReadInt16();
                short recordLen = br.ReadInt16();
                // reserved (20 bytes)
                br.ReadBytes(20);

                var fields = new List<DbfFieldDef>();

                // Field descriptors are 32 bytes each, starting at offset 32 and ending before the
                // terminator byte. With headerLen 97 the loop reads descriptors at 32 and 64, so
                // two fields.
                for (int i = 32; i < headerLen - 1; i += 32)
                {
                    byte[] nameBytes = new byte[11];
                    br.Read(nameBytes, 0, 11);
                    // Names are padded with NUL bytes to 11 characters, and trimming the NULs
                    // gives the plain field name.
                    string name = Encoding.ASCII.GetString(nameBytes).TrimEnd('\0');
                    char type = Convert.ToChar(br.ReadByte());
                    br.ReadBytes(4); // resolved name address
                    byte length = br.ReadByte();
                    byte dec = br.ReadByte();
                    br.ReadBytes(14); // reserved + flags + autoincrement + reserved

                    fields.Add(new DbfFieldDef { Name = name, Type = type, Length = length, Decimals = dec });
                }

                // Terminator 0x0D
                br.ReadByte();

                // CPG/patch charset minimal
                Encoding dbfEncoding = Encoding.UTF8;
                string cpgPath = Path.ChangeExtension(dbfPath, ".cpg");
                if (File.Exists(cpgPath))
                {
                    string cp = "";
                    try
                    {
                        cp = File.ReadAllText(cpgPath).Trim();
                        // A code page number ("1252", "ANSI 1252") is not an encoding name.
                        var num = System.Text.RegularExpressions.Regex.Match(cp, @"^(?:ANSI\s*)?(\d+)$", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                        // A purely numeric value, optionally prefixed with "ANSI", is used as a
                        // code page number. Anything else, such as "UTF-8", is looked up as an
                        // encoding name.
                        dbfEncoding = num.Success ? Encoding.GetEncoding(int.Parse(num.Groups[1].Value)) : Encoding.GetEncoding(cp);
                    }
                    // A code page the runtime does not know is said, and the text is read as UTF-8.
                    catch { Console.WriteLine("Aviso: .cpg \"" + cp + "\" nao reconhecido, texto lido como UTF-8."); }
                }

                // records
                for (int r = 0; r < recordCount; r++)
                {
                    // Every record begins with a one-byte flag, where 0x2A marks the record as
                    // deleted.
                    byte delFlag = br.ReadByte();
                    var row = new Dictionary<string, object>();
                    foreach (var f in fields)
                    {
                        // Values are fixed-width text. The full field length is read even for
                        // deleted records so the stream stays on record boundaries.
                        byte[] bytes = new byte[f.Length];
                        br.Read(bytes, 0, f.Length);
                        // Trimming removes the space padding, so a numeric field stored as "
                        // 12.5" parses as 12.5.
                        string raw = dbfEncoding.GetString(bytes).Trim();
                        object val = raw;

                        switch (f.Type)
                        {
                            case 'F':
                            case 'N':
                                double d;
                                // When the text fails to parse, for example because it is blank,
                                // the trimmed string is kept as the value.
                                if (double.TryParse(raw, NumberStyles.Float, CultureInfo.InvariantCulture, out d)) val = d;
                                break;
                            case 'I':
                                int iVal;
                                if (int.TryParse(raw, out iVal)) val = iVal;
                                break;
                            case 'L':
                                // Every other flag, including a blank or "?", becomes false.
                                val = (raw == "T" || raw == "t" || raw == "Y" || raw == "y");
                                break;
                            case 'D':
                                DateTime dt;
                                // Dates are stored as eight digits in year, month, day order. Text
                                // that does not match that form stays a string.
                                if (DateTime.TryParseExact(raw, "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, out dt))
                                    val = dt;
                                break;
                        }

                        if (delFlag != 0x2A) // deleted
                            row[f.Name] = val;
                    }

                    // A deleted record keeps its place, with no attributes.
                    rows.Add(row);
                }
            }

            return rows;
        }

        /// <summary>
        /// Shapefile record headers are big-endian. Reversing the bytes before BitConverter gives
        /// the right value on a little-endian machine.
        /// </summary>
        static int ReadInt32BE(BinaryReader br)
        {
            byte[] b = br.ReadBytes(4);
            Array.Reverse(b);
            return BitConverter.ToInt32(b, 0);
        }

        static void ValidateShapefileSet(string shpPath)
        {
            if (!File.Exists(shpPath))
                throw new FileNotFoundException("Arquivo .shp não encontrado.", shpPath);

            string baseName = Path.GetFileNameWithoutExtension(shpPath);
            string dir = Path.GetDirectoryName(shpPath);
            string shxPath = Path.Combine(dir, baseName + ".shx");
            string dbfPath = Path.Combine(dir, baseName + ".dbf");

            // The .shx and .dbf must both be present before anything is read, even though only the
            // .shp and .dbf are parsed.
            string[] required = new[] { shxPath, dbfPath };
            foreach (var r in required)
            {
                if (!File.Exists(r))
                    throw new FileNotFoundException("Arquivo obrigatório ausente: " + r, r);
            }
        }

        /// <summary>
        /// Only features that produced geometry are in the list, so the first one's Kind decides
        /// the label for the whole file.
        /// </summary>
        static string DetectKind(List<ShpFeatureImp> features)
        {
            foreach (var f in features)
            {
                if (f.Kind == "POINT") return "shpPointZ";
                if (f.Kind == "POLYGON") return "shpPolygon";
                if (f.Kind == "POLYLINE") return "shpPolylineZ";
            }
            throw new InvalidDataException("Shapefile vazio (sem geometria).");
        }

        static int CountPointRecords(List<ShpFeatureImp> features)
        {
            int c = 0;
            // Each point feature holds one part containing one point, so this normally equals
            // features.Count.
            foreach (var f in features) c += f.Parts[0].Count; // 1 por item
            return c;
        }

        /// <summary>
        /// Renders an attribute value as output text: null and DBNull become empty, numbers use
        /// invariant culture with up to ten decimals (0.125 prints as "0.125"), booleans become "1"
        /// or "0", and dates become year-month-day with dashes.
        /// </summary>
        internal static string FormatDbfValue(object value)
        {
            if (value == null || value == DBNull.Value) return "";
            if (value is double) return ((double)value).ToString("0.##########", CultureInfo.InvariantCulture);
            if (value is float) return ((float)value).ToString("0.##########", CultureInfo.InvariantCulture);
            if (value is decimal) return Convert.ToDouble((decimal)value).ToString("0.##########", CultureInfo.InvariantCulture);
            if (value is int) return ((int)value).ToString(CultureInfo.InvariantCulture);
            if (value is long) return ((long)value).ToString(CultureInfo.InvariantCulture);
            if (value is bool) return ((bool)value) ? "1" : "0";
            if (value is DateTime) return ((DateTime)value).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture);
            return value.ToString().Trim();
        }
    }

    /// <summary>
    /// Holds one parsed shape: Kind is "POINT", "POLYLINE" or "POLYGON", and Parts is a list of
    /// point lists in which each point is an {x, y, z} array. The constructor starts with empty
    /// collections so the readers can add to them directly.
    /// </summary>
    public class ShpFeatureImp
    {
        public string Kind { get; set; }
        public List<List<double[]>> Parts { get; set; }
        public Dictionary<string, object> Attributes { get; set; }

        public ShpFeatureImp()
        {
            Kind = "";
            Parts = new List<List<double[]>>();
            Attributes = new Dictionary<string, object>();
        }
    }

    /// <summary>
    /// Describes one .dbf column as read from its header descriptor. Length is the fixed byte width
    /// of the column in each record.
    /// </summary>
    public class DbfFieldDef
    {
        public string Name { get; set; }
        public char Type { get; set; }
        public byte Length { get; set; }
        public byte Decimals { get; set; }
    }
}

/*
 * Converts a text point file (PTS) into a GeoPackage file with the same path and a .gpkg
 * extension. Main checks the arguments and input file, then calls LerPTS, which parses the lines
 * into Feicao records grouped by the current @LAYER directive. It then opens a fresh SQLite
 * database through P/Invoke into sqlite3.dll and runs two steps in this order: CriarEstrutura
 * creates the GeoPackage metadata tables, and GravarFeicoes writes one feature table per layer.
 * Each row holds a GeoPackage geometry blob built by GerarGPKGBlob: a header with an envelope,
 * followed by the WKB from GerarWKB. ExecSQL and PrepareUTF8 pass SQL to SQLite as null-terminated
 * UTF-8 text.
 */
namespace GPKGEXP
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.Collections.Generic;
    using System.Globalization;
    using System.IO;
    using System.Reflection;
    using System.Runtime.InteropServices;
    using System.Text;

    [StandardModule]
    internal sealed class Module1
    {
        /// <summary>
        /// SQLITE_OK and SQLITE_ROW are the SQLite result codes, and EPSG_GEO is the WGS 84 srs_id
        /// used in every metadata row and blob header.
        /// </summary>
        private const int SQLITE_OK = 0;
        private const int SQLITE_ROW = 100;
        private const int EPSG_GEO = 4326;

        // ---------------------------------------------------------------
        // SQLITE P/INVOKE
        // ---------------------------------------------------------------

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_open", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_open(byte[] filename, ref IntPtr ppDb);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_close", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_close(IntPtr pDb);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_exec", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_exec(IntPtr pDb, IntPtr sql, IntPtr callback, IntPtr arg, ref IntPtr errmsg);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_prepare_v2", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_prepare_v2(IntPtr pDb, IntPtr sql, int nByte, ref IntPtr ppStmt, ref IntPtr pzTail);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_step", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_step(IntPtr pStmt);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_finalize", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_finalize(IntPtr pStmt);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_bind_blob", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_bind_blob(IntPtr pStmt, int idx, byte[] val, int n, IntPtr destructor);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_bind_text", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_bind_text(IntPtr pStmt, int idx, IntPtr val, int n, IntPtr destructor);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_bind_int", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_bind_int(IntPtr pStmt, int idx, int val);

        [DllImport("sqlite3.dll", EntryPoint = "sqlite3_reset", CallingConvention = CallingConvention.Cdecl)]
        public static extern int sqlite3_reset(IntPtr pStmt);

        // Importa a funcao Win32 SetDllDirectory
        [DllImport("kernel32.dll", EntryPoint = "SetDllDirectory", CharSet = CharSet.Auto, SetLastError = true)]
        public static extern bool SetDllDirectory(string lpPathName);

        // ---------------------------------------------------------------
        // PONTO DE ENTRADA
        // ---------------------------------------------------------------

        [STAThread]
        public static void Main(string[] args)
        {
            // SQLite is loaded on first P/Invoke, so the directory must be registered before any
            // sqlite3_* call for a sqlite3.dll placed beside the executable to be found.
            string exeDir = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            // Adiciona a pasta do exe ao caminho de busca de DLLs para o sqlite3.dll ser encontrado
            if (Environment.OSVersion.Platform == PlatformID.Win32NT) SetDllDirectory(exeDir);
            if (args.Length < 1)
            {
                System.Console.WriteLine("Uso: A-GPKGEXPVB.exe <arquivo.PTS>");
                System.Environment.Exit(1);
            }
            string ptsPath = args[0];
            // The output sits next to the input, e.g. C:\dados\mapa.PTS becomes
            // C:\dados\mapa.gpkg.
            string gpkgPath = System.IO.Path.ChangeExtension(ptsPath, ".gpkg");
            if (!System.IO.File.Exists(ptsPath))
            {
                System.Console.Error.WriteLine("ERRO: arquivo nao encontrado: " + ptsPath);
                System.Environment.Exit(1);
            }
            List<Feicao> feicoes = Module1.LerPTS(ptsPath);
            if (feicoes.Count == 0)
            {
                System.Console.Error.WriteLine("ERRO: nenhuma feicao encontrada no PTS");
                System.Environment.Exit(1);
            }
            // Deleting the old file makes every run start from an empty database, so the IF NOT
            // EXISTS and OR IGNORE statements later only guard against repeats within this run.
            if (System.IO.File.Exists(gpkgPath)) System.IO.File.Delete(gpkgPath);
            IntPtr db = System.IntPtr.Zero;
            // sqlite3_open takes a C string, hence the explicit trailing NUL on the UTF-8 bytes.
            if (Module1.sqlite3_open(Encoding.UTF8.GetBytes(gpkgPath + "\0"), ref db) != SQLITE_OK)
            {
                System.Console.Error.WriteLine("ERRO: nao foi possivel criar o arquivo GPKG");
                System.Environment.Exit(1);
            }
            // An exception from either step is printed and Main then returns normally, while the
            // finally block still closes the handle.
            try
            {
                Module1.CriarEstrutura(db);
                Module1.GravarFeicoes(db, feicoes);
                System.Console.WriteLine("OK - " + Conversions.ToString(feicoes.Count) + " feicoes gravadas em: " + gpkgPath);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                System.Console.Error.WriteLine("ERRO: " + ex.Message);
                ProjectData.ClearProjectError();
            }
            finally
            {
                Module1.sqlite3_close(db);
            }
        }

        // ---------------------------------------------------------------
        // LEITURA DO ARQUIVO PTS
        // ---------------------------------------------------------------

        public static List<Feicao> LerPTS(string ptsFile)
        {
            List<Feicao> list = new List<Feicao>();
            Feicao feicao = null;
            // The layer name persists across features until the next @LAYER line, and lines before
            // any @LAYER fall into "layer".
            string layer = "layer";
            string[] array = File.ReadAllLines(ptsFile, Encoding.UTF8);
            for (int i = 0; i < array.Length; i = checked(i + 1))
            {
                // The order of the tests below matters: "***" comment lines must be checked before
                // the "*type" header test, or they would open a feature of type "**".
                string text2 = array[i].Trim();
                if (Operators.CompareString(text2, "", false) == 0)
                {
                    continue;
                }
                if (text2.StartsWith("***"))
                {
                    continue;
                }
                if (text2.StartsWith("@LAYER="))
                {
                    // "@LAYER=" is 7 characters, so Substring(7) yields the name. An empty name
                    // falls back to "layer".
                    layer = text2.Substring(7).Trim();
                    if (Operators.CompareString(layer, "", false) == 0)
                    {
                        layer = "layer";
                    }
                    continue;
                }
                // A header such as "*shpPolygon" opens a new feature. Any feature still open is
                // replaced without being added, so a feature counts only once a lone "*" closes
                // it.
                if (text2.StartsWith("*") && text2.Length > 1)
                {
                    string tipoShp = text2.Substring(1).Trim();
                    feicao = new Feicao();
                    feicao.Layer = layer;
                    feicao.TipoShp = tipoShp;
                    continue;
                }
                if (Operators.CompareString(text2, "*", false) == 0)
                {
                    // Features with no parsed points are dropped here, which guarantees that
                    // GerarWKB always has at least Pontos[0].
                    if (feicao != null && feicao.Pontos.Count > 0)
                        list.Add(feicao);
                    feicao = null;
                    continue;
                }
                // Coordinate lines before any header, or after a closing "*", are ignored because
                // feicao is null there.
                if (feicao != null)
                {
                    // Only spaces separate tokens. The first two are X and Y, and any further
                    // tokens such as a Z value are ignored.
                    string[] array2 = text2.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                    if (array2.Length < 2) continue;
                    double x;
                    double y;
                    // Parsing uses the invariant culture, so "-46.63 -23.55" parses but "-46,63"
                    // does not, and lines where either value fails are skipped silently.
                    if (double.TryParse(array2[0], NumberStyles.Float, CultureInfo.InvariantCulture, out x)
                        &&
                        double.TryParse(array2[1], NumberStyles.Float, CultureInfo.InvariantCulture, out y))
                        feicao.Pontos.Add(new Tuple<double, double>(x, y));
                }
            }
            return list;
        }

        // ---------------------------------------------------------------
        // CRIAR ESTRUTURA GPKG
        // ---------------------------------------------------------------

        public static void CriarEstrutura(System.IntPtr db)
        {
            ExecSQL(db, "PRAGMA application_id = 1196444487;");
            ExecSQL(db, "PRAGMA user_version = 10200;");
            ExecSQL(db, "PRAGMA journal_mode = WAL;");
            // These three tables are the minimal GeoPackage metadata: the spatial reference
            // systems, the list of contents, and the geometry column for each feature table.
            ExecSQL(db, "CREATE TABLE IF NOT EXISTS gpkg_spatial_ref_sys (srs_name TEXT NOT NULL, srs_id INTEGER NOT NULL PRIMARY KEY, organization TEXT NOT NULL, organization_coordsys_id INTEGER NOT NULL, definition TEXT NOT NULL, description TEXT);");
            ExecSQL(db, "CREATE TABLE IF NOT EXISTS gpkg_contents (table_name TEXT NOT NULL PRIMARY KEY, data_type TEXT NOT NULL, identifier TEXT, description TEXT, last_change DATETIME NOT NULL DEFAULT (strftime('%Y-%m-%dT%H:%M:%fZ','now')), min_x REAL, min_y REAL, max_x REAL, max_y REAL, srs_id INTEGER);");
            ExecSQL(db, "CREATE TABLE IF NOT EXISTS gpkg_geometry_columns (table_name TEXT NOT NULL, column_name TEXT NOT NULL, geometry_type_name TEXT NOT NULL, srs_id INTEGER NOT NULL, z TINYINT NOT NULL, m TINYINT NOT NULL, CONSTRAINT pk_geom_cols PRIMARY KEY (table_name, column_name));");
            // Registers WGS 84 under srs_id 4326 so that the srs_id values written later in
            // gpkg_contents, gpkg_geometry_columns and each blob header resolve to a defined
            // system.
            ExecSQL(db, "INSERT OR IGNORE INTO gpkg_spatial_ref_sys (srs_name,srs_id,organization,organization_coordsys_id,definition,description) VALUES ('WGS 84 geographic 2D'," + Conversions.ToString(EPSG_GEO) + ",'EPSG'," + Conversions.ToString(EPSG_GEO) + ",'GEOGCS[\"WGS 84\",DATUM[\"WGS_1984\",SPHEROID[\"WGS 84\",6378137,298.257223563]],PRIMEM[\"Greenwich\",0],UNIT[\"degree\",0.0174532925199433]]','WGS 84');");
        }

        // ---------------------------------------------------------------
        // GRAVAR FEICOES
        // ---------------------------------------------------------------

        public static void GravarFeicoes(System.IntPtr db, List<Feicao> feicoes)
        {
            // Features are grouped by their raw layer name, so that each layer becomes one table
            // written in one transaction.
            Dictionary<string, List<Feicao>> dictionary = new Dictionary<string, List<Feicao>>();
            foreach (Feicao item in feicoes)
            {
                if (!dictionary.ContainsKey(item.Layer))
                    dictionary[item.Layer] = new List<Feicao>();
                dictionary[item.Layer].Add(item);
            }
            foreach (KeyValuePair<string, List<Feicao>> keyValuePair in dictionary)
            {
                string key = keyValuePair.Key;
                List<Feicao> value = keyValuePair.Value;
                // The geometry type declared for the whole table comes from the layer's first
                // feature only, so a layer mixing types is registered under the first one.
                string tipoWKB = TipoWKB(value[0].TipoShp);
                // Layers whose names sanitize to the same string share one table. The IF NOT
                // EXISTS and OR IGNORE forms then keep the first layer's registration.
                string tableName = SanitizeName(key);
                ExecSQL(db, "CREATE TABLE IF NOT EXISTS \"" + tableName + "\" (fid INTEGER PRIMARY KEY AUTOINCREMENT, geom BLOB);");
                // Only the required columns are filled: the bounds stay NULL, and last_change
                // takes its default timestamp.
                ExecSQL(db, "INSERT OR IGNORE INTO gpkg_contents (table_name,data_type,identifier,srs_id) VALUES ('" + tableName + "','features','" + tableName + "'," + Conversions.ToString(EPSG_GEO) + ");");
                ExecSQL(db, "INSERT OR IGNORE INTO gpkg_geometry_columns (table_name,column_name,geometry_type_name,srs_id,z,m) VALUES ('" + tableName + "','geom','" + tipoWKB + "'," + Conversions.ToString(EPSG_GEO) + ",0,0);");
                // A single prepared statement with one parameter is reused for every feature in
                // the layer.
                string sql = "INSERT INTO \"" + tableName + "\" (geom) VALUES (?);";
                IntPtr stmt = System.IntPtr.Zero;
                Module1.PrepareUTF8(db, sql, ref stmt);
                // Wrapping the whole layer in one transaction avoids a separate commit for each
                // inserted row.
                Module1.ExecSQL(db, "BEGIN;");
                foreach (Feicao f in value)
                {
                    byte[] array = Module1.GerarGPKGBlob(f);
                    // A destructor of -1 is SQLITE_TRANSIENT, which makes SQLite copy the bytes,
                    // so the managed array need not outlive the call.
                    Module1.sqlite3_bind_blob(stmt, 1, array, array.Length, new IntPtr(-1));
                    Module1.sqlite3_step(stmt);
                    // Resetting after each step lets the same statement be bound and run again for
                    // the next feature.
                    Module1.sqlite3_reset(stmt);
                }
                Module1.ExecSQL(db, "COMMIT;");
                // The statement is finalized only after COMMIT, and a new one is prepared for the
                // next layer's table.
                Module1.sqlite3_finalize(stmt);
            }
        }

        // ---------------------------------------------------------------
        // WKB + GEOPACKAGE BLOB
        // ---------------------------------------------------------------

        public static byte[] GerarGPKGBlob(Feicao f)
        {
            byte[] array = GerarWKB(f);
            // The envelope starts inverted so that the first point sets all four bounds. For a
            // single point, min equals max on both axes.
            double minX = double.MaxValue;
            double minY = double.MaxValue;
            double maxX = double.MinValue;
            double maxY = double.MinValue;
            foreach (Tuple<double, double> tuple in f.Pontos)
            {
                if (tuple.Item1 < minX) minX = tuple.Item1;
                if (tuple.Item1 > maxX) maxX = tuple.Item1;
                if (tuple.Item2 < minY) minY = tuple.Item2;
                if (tuple.Item2 > maxY) maxY = tuple.Item2;
            }
            // GeoPackage binary header: magic bytes, version 0, then a flags byte whose value 3
            // marks little-endian order and an XY envelope of four doubles.
            List<byte> list = new List<byte>();
            list.Add(0x47);
            list.Add(0x50);
            list.Add(0x00);
            list.Add(0x03);
            // The header carries the srs_id as a 4-byte integer, followed by the envelope in the
            // order minX, maxX, minY, maxY, which is 40 bytes in all before the WKB.
            list.AddRange(BitConverter.GetBytes(EPSG_GEO));
            list.AddRange(BitConverter.GetBytes(minX));
            list.AddRange(BitConverter.GetBytes(maxX));
            list.AddRange(BitConverter.GetBytes(minY));
            list.AddRange(BitConverter.GetBytes(maxY));
            list.AddRange(array);
            return list.ToArray();
        }

        /// <summary>
        /// Builds little-endian WKB: byte order 1, then a 32-bit geometry type (1 point, 2
        /// linestring, 3 polygon), then the counts and X,Y doubles.
        /// </summary>
        public static byte[] GerarWKB(Feicao f)
        {
            MemoryStream memoryStream = new MemoryStream();
            BinaryWriter binaryWriter = new BinaryWriter(memoryStream);
            // The type comparison ignores case because the text is lowered first, so "shpPoint"
            // and "SHPPOINT" both match.
            string text = f.TipoShp.ToLower();
            if (Operators.CompareString(text, "shppoint", false) == 0)
            {
                // A point writes only its first coordinate, and any extra points of the feature
                // are not encoded.
                binaryWriter.Write((byte)0x01);
                binaryWriter.Write(1U);
                binaryWriter.Write(f.Pontos[0].Item1);
                binaryWriter.Write(f.Pontos[0].Item2);
            }
            else if (Operators.CompareString(text, "shppolyline", false) == 0)
            {
                binaryWriter.Write((byte)0x01);
                binaryWriter.Write(2U);
                binaryWriter.Write(checked((uint)f.Pontos.Count));
                foreach (Tuple<double, double> tuple in f.Pontos)
                {
                    binaryWriter.Write(tuple.Item1);
                    binaryWriter.Write(tuple.Item2);
                }
            }
            else if (Operators.CompareString(text, "shppolygon", false) == 0)
            {
                // The ring is normalised so that it is closed exactly once. If the last point
                // equals the first within 1E-07, it is dropped here and the first point is
                // re-appended below.
                List<Tuple<double, double>> list = f.Pontos;
                if (list.Count > 1 && Math.Abs(list[0].Item1 - list[list.Count - 1].Item1) < 1E-07 && Math.Abs(list[0].Item2 - list[list.Count - 1].Item2) < 1E-07)
                    list = list.GetRange(0, list.Count - 1);
                binaryWriter.Write((byte)0x01);
                binaryWriter.Write(3U);
                binaryWriter.Write(1U);
                // The sequence is one ring whose point count includes the re-appended closing
                // point. For example, A,B,C,A becomes A,B,C, written with count 4 as A,B,C,A.
                binaryWriter.Write(checked((uint)(list.Count + 1)));
                foreach (Tuple<double, double> tuple2 in list)
                {
                    binaryWriter.Write(tuple2.Item1);
                    binaryWriter.Write(tuple2.Item2);
                }
                binaryWriter.Write(list[0].Item1);
                binaryWriter.Write(list[0].Item2);
            }
            // Flush pushes the BinaryWriter's buffered bytes into the MemoryStream before the
            // array is taken.
            binaryWriter.Flush();
            return memoryStream.ToArray();
        }

        /// <summary>
        /// Gives the table-level geometry type name. Anything other than point or polyline, in any
        /// case, is registered as POLYGON.
        /// </summary>
        public static string TipoWKB(string tipoShp)
        {
            string text = tipoShp.ToLower();
            if (Operators.CompareString(text, "shppoint", false) == 0)
                return "POINT";
            if (Operators.CompareString(text, "shppolyline", false) == 0)
                return "LINESTRING";
            return "POLYGON";
        }

        /// <summary>
        /// Makes a layer name usable as a quoted table name. For example, "Rios-Sul" becomes
        /// "Rios_Sul" and "3D" becomes "_3D", while an empty name becomes "layer".
        /// </summary>
        public static string SanitizeName(string nome)
        {
            StringBuilder stringBuilder = new StringBuilder();
            string text = nome;
            for (int i = 0; i < text.Length; i = checked(i + 1))
            {
                char c = text[i];
                // char.IsLetterOrDigit accepts Unicode letters, so accented names keep their
                // letters while spaces and punctuation become underscores.
                if (char.IsLetterOrDigit(c) || c == '_')
                    stringBuilder.Append(c);
                else
                    stringBuilder.Append('_');
            }
            if (stringBuilder.Length == 0)
                return "layer";
            if (char.IsDigit(stringBuilder[0]))
                stringBuilder.Insert(0, "_");
            return stringBuilder.ToString();
        }

        public static void ExecSQL(System.IntPtr db, string sql)
        {
            IntPtr zero = IntPtr.Zero;
            // SQLite reads the SQL as a null-terminated UTF-8 string, so the terminator is
            // appended and the bytes are copied into unmanaged memory that is freed after the
            // call.
            byte[] bytes = Encoding.UTF8.GetBytes(sql + "\0");
            IntPtr intPtr = Marshal.AllocHGlobal(bytes.Length);
            Marshal.Copy(bytes, 0, intPtr, bytes.Length);
            // No callback or argument is passed, and the returned error message and result code
            // are not inspected, so a failed statement leaves no trace.
            Module1.sqlite3_exec(db, intPtr, IntPtr.Zero, IntPtr.Zero, ref zero);
            Marshal.FreeHGlobal(intPtr);
        }

        public static void PrepareUTF8(System.IntPtr db, string sql, ref IntPtr stmt)
        {
            IntPtr zero = IntPtr.Zero;
            byte[] bytes = Encoding.UTF8.GetBytes(sql + "\0");
            IntPtr intPtr = Marshal.AllocHGlobal(bytes.Length);
            Marshal.Copy(bytes, 0, intPtr, bytes.Length);
            // An nByte of -1 tells SQLite to read up to the NUL terminator, and the tail pointer
            // is discarded because each call holds a single statement.
            Module1.sqlite3_prepare_v2(db, intPtr, -1, ref stmt, ref zero);
            Marshal.FreeHGlobal(intPtr);
        }

        // ---------------------------------------------------------------
        // CLASSE INTERNA
        // ---------------------------------------------------------------

        public class Feicao
        {
            public string Layer;
            public string TipoShp;
            public List<Tuple<double, double>> Pontos;
            public Feicao()
            {
                this.Pontos = new List<Tuple<double, double>>();
            }
        }
    }
}

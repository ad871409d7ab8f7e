/*
 * Downloads one URL with an HTTP GET and writes the body either to a named file or to standard
 * output, reporting the outcome as one semicolon-separated line and an exit code. Main reads the
 * arguments, sets global TLS and proxy options, sends the request and passes the response to
 * GRAVA_RESPOSTA, which streams it out and returns the byte count. Error text goes through LIMPA
 * so each report stays on one line. Exit codes are 0 for success, 1 for transport or other
 * failures, 2 when the server answered with an error status, and 3 for missing arguments.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using Microsoft.VisualBasic.CompilerServices;

namespace FENRALIX
{
    internal static class ModuleFENRALIX
    {
        [STAThread]
        public static int Main(string[] ARGS)
        {
            int RET = 0;
            string URL = "";
            string XARQ = "";
            // Seconds. Also the fallback when the third argument is absent, unparsable or out of
            // range.
            int TOUT = 60;

            long BYTES = 0L;

            try
            {
                Console.OutputEncoding = new UTF8Encoding(false);
            }
            catch (Exception ex28)
            {
                ProjectData.SetProjectError(ex28);
                ProjectData.ClearProjectError();
            }

            // A missing or blank first argument prints usage and exits with 3 before any network
            // setup.
            if (!(ARGS != null && ARGS.Length >= 1) ||
                Operators.CompareString(ARGS[0].Trim(), "", false) == 0)
            {
                Console.WriteLine("ERRO;USO: FENRALIX.EXE \"<url>\" [\"<arquivo>\"] [timeout_seg]");
                RET = 3;
                return RET;
            }

            URL = ARGS[0].Trim().Trim(new char[1] { '"' });

            if (ARGS.Length > 1)
                XARQ = ARGS[1].Trim().Trim(new char[1] { '"' });

            // A failed parse sets TOUT to 0, which the range check below turns back into 60;
            // likewise 5000 becomes 60, while 30 stays 30.
            if (ARGS.Length > 2)
                int.TryParse(ARGS[2].Trim(), out TOUT);

            if (TOUT < 1 || TOUT > 3600)
                TOUT = 60;

            try
            {
                // If assigning the set that includes TLS 1.2 throws, the code retries without it.
                // If that also throws, the existing setting is left in place.
                ServicePointManager.SecurityProtocol =
                    SecurityProtocolType.Tls | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls12;
            }
            catch (Exception ex101)
            {
                ProjectData.SetProjectError(ex101);
                try
                {
                    ServicePointManager.SecurityProtocol =
                        SecurityProtocolType.Tls | SecurityProtocolType.Tls11;
                }
                catch (Exception ex115)
                {
                    ProjectData.SetProjectError(ex115);
                    ProjectData.ClearProjectError();
                }
                ProjectData.ClearProjectError();
            }

            // Global setting for ServicePointManager, made before the request is created.
            ServicePointManager.Expect100Continue = false;

            try
            {
                HttpWebRequest REQ = (HttpWebRequest)WebRequest.Create(URL);
                REQ.Method = "GET";
                REQ.UserAgent = "FENRALIX/1.0 (TOPOCAD2000)";
                REQ.Accept = "*/*";
                REQ.AllowAutoRedirect = true;
                // TOUT is at most 3600 here, so the product is at most 3,600,000 ms and the
                // checked multiply cannot overflow.
                REQ.Timeout = checked(TOUT * 1000);
                REQ.ReadWriteTimeout = checked(TOUT * 1000);

                try
                {
                    // Any failure while applying the system proxy and default credentials is
                    // ignored, and the request is sent without it.
                    REQ.Proxy = WebRequest.GetSystemWebProxy();
                    REQ.Proxy.Credentials = CredentialCache.DefaultCredentials;
                }
                catch (Exception ex178)
                {
                    ProjectData.SetProjectError(ex178);
                    ProjectData.ClearProjectError();
                }

                // GetResponse throws WebException for error statuses such as 404, with the
                // response attached; the catch below reads it.
                using (HttpWebResponse RESP = (HttpWebResponse)REQ.GetResponse())
                {
                    BYTES = GRAVA_RESPOSTA(RESP, XARQ);
                }

                // The OK line is printed only in file mode, so in stdout mode the output holds
                // just the body.
                if (Operators.CompareString(XARQ, "", false) != 0)
                    Console.WriteLine("OK;" + BYTES.ToString());

                RET = 0;
            }
            catch (WebException ex201)
            {
                ProjectData.SetProjectError(ex201);
                WebException WEX = ex201;

                // Response is null when no HTTP answer arrived, for example on a name lookup
                // failure or a timeout.
                HttpWebResponse XRESP = WEX.Response as HttpWebResponse;

                if (XRESP != null)
                {
                    int CODE = 0;
                    string DESC = "";

                    try
                    {
                        CODE = (int)XRESP.StatusCode;
                        DESC = XRESP.StatusDescription;

                        // In file mode the error page body is saved too. Failures here are
                        // swallowed, so the status line is still printed, showing HTTP 0 if even
                        // the code could not be read.
                        if (Operators.CompareString(XARQ, "", false) != 0)
                            GRAVA_RESPOSTA(XRESP, XARQ);
                    }
                    catch (Exception ex249)
                    {
                        ProjectData.SetProjectError(ex249);
                        ProjectData.ClearProjectError();
                    }

                    try
                    {
                        XRESP.Close();
                    }
                    catch (Exception ex261)
                    {
                        ProjectData.SetProjectError(ex261);
                        ProjectData.ClearProjectError();
                    }

                    Console.WriteLine("ERRO;HTTP " + CODE.ToString() + " " + LIMPA(DESC));
                    RET = 2;
                    ProjectData.ClearProjectError();
                    return RET;
                }

                // WEX.Status is printed as its enum name, for example Timeout, followed by the
                // flattened message.
                Console.WriteLine("ERRO;" + WEX.Status.ToString() + " - " + LIMPA(WEX.Message));
                RET = 1;
                ProjectData.ClearProjectError();
            }
            catch (Exception EX)
            {
                ProjectData.SetProjectError(EX);
                Console.WriteLine("ERRO;" + LIMPA(EX.Message));
                RET = 1;
                ProjectData.ClearProjectError();
            }

            return RET;
        }

        /// <summary>
        /// Copies the response body in 64 KiB chunks until Read returns 0. It creates or overwrites
        /// the file with no sharing, or writes to raw standard output. The response stream is
        /// disposed in all cases, and the total byte count is returned.
        /// </summary>
        private static long GRAVA_RESPOSTA(HttpWebResponse RESP, string XARQ)
        {
            long BYTES = 0L;
            byte[] BUFFER = new byte[65536];
            int N;

            Stream SIN = RESP.GetResponseStream();

            try
            {
                if (Operators.CompareString(XARQ, "", false) != 0)
                {
                    using (FileStream FS = new FileStream(XARQ, FileMode.Create,
                        FileAccess.Write, FileShare.None))
                    {
                        while (true)
                        {
                            N = SIN.Read(BUFFER, 0, BUFFER.Length);
                            if (!(N > 0)) break;
                            FS.Write(BUFFER, 0, N);
                            // An overflowing total throws OverflowException, which reaches Main's
                            // catch blocks.
                            BYTES = checked(BYTES + N);
                        }
                    }
                }
                else
                {
                    using (Stream SOUT = Console.OpenStandardOutput())
                    {
                        while (true)
                        {
                            N = SIN.Read(BUFFER, 0, BUFFER.Length);
                            if (!(N > 0)) break;
                            SOUT.Write(BUFFER, 0, N);
                            BYTES = checked(BYTES + N);
                        }
                        SOUT.Flush();
                    }
                }
            }
            finally
            {
                if (SIN != null)
                    SIN.Dispose();
            }

            return BYTES;
        }

        /// <summary>
        /// Turns null into "" and CR and LF into spaces, then trims, so "Not\r\nFound " becomes
        /// "Not  Found". This keeps each report on a single output line.
        /// </summary>
        private static string LIMPA(string S)
        {
            if (S == null) return "";
            return S.Replace("\r", " ").Replace("\n", " ").Trim();
        }
    }
}

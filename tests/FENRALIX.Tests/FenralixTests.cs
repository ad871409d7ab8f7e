/*
 * Runs FENRALIX.exe under mono as a separate process and checks its standard output and exit code.
 * Each download test first starts a one-request HTTP listener on a free loopback port, then passes
 * the program that URL, a temp file path and sometimes a third argument. The asserts fix this
 * contract: success prints "OK;<bytes>" and exits 0. An HTTP error still writes the response body
 * to the file, prints "ERRO;HTTP <status>" and exits 2. A blank argument gives a usage error with
 * exit code 3, and an address with nothing listening gives exit code 1.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using Xunit;

public class FenralixTests
{
    // Runs the program's Main as its own process (Main resets the console's encoding).
    private static string Run(out int code, params string[] args)
    {
        var info = new System.Diagnostics.ProcessStartInfo("mono")
        {
            UseShellExecute = false,
            RedirectStandardOutput = true
        };
        // Each argument is wrapped in double quotes so that temp paths and the single-space
        // argument reach the program as one argument each; quotes inside an argument are not
        // escaped.
        info.Arguments = "\"" + Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FENRALIX.exe") + "\" " +
            string.Join(" ", Array.ConvertAll(args, a => "\"" + a + "\""));
        using (var process = System.Diagnostics.Process.Start(info))
        {
            // All output is read before WaitForExit, so the child never waits on a full stdout
            // pipe while the test waits for it to exit.
            string output = process.StandardOutput.ReadToEnd();
            process.WaitForExit();
            code = process.ExitCode;
            return output;
        }
    }

    // A one-request server on 127.0.0.1 that answers /ok with a body and anything else with 404.
    private static string Serve(string body)
    {
        // Binding to port 0 lets the system choose a free port, which is read back and the socket
        // released so HttpListener can register a prefix on it.
        var probe = new TcpListener(IPAddress.Loopback, 0);
        probe.Start();
        int port = ((IPEndPoint)probe.LocalEndpoint).Port;
        probe.Stop();
        var listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
        listener.Start();
        new Thread(() =>
        {
            // GetContext is called once, so this listener answers exactly one request and the
            // thread then ends; later requests to the same URL are not answered.
            var ctx = listener.GetContext();
            byte[] bytes = Encoding.UTF8.GetBytes(body);
            // The body is written for the 404 case too, which lets the error test check that the
            // program keeps the error body in its output file.
            ctx.Response.StatusCode = ctx.Request.Url.AbsolutePath == "/ok" ? 200 : 404;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }) { IsBackground = true }.Start();
        return "http://127.0.0.1:" + port;
    }

    [Fact]
    public void DownloadsToFileAndPrintsByteCount()
    {
        string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".txt");
        string url = Serve("hello world");
        int code;
        string output = Run(out code, url + "/ok", file, "5");
        Assert.True(code == 0, output);
        // "hello world" is 11 UTF-8 bytes, which is the count expected after "OK;".
        Assert.Equal("OK;11", output.Trim());
        Assert.Equal("hello world", File.ReadAllText(file));
    }

    [Fact]
    public void HttpErrorGivesExitCode2AndKeepsBody()
    {
        string file = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".txt");
        string url = Serve("missing");
        int code;
        string output = Run(out code, url + "/nothing", file);
        Assert.Equal(2, code);
        Assert.StartsWith("ERRO;HTTP 404", output.Trim());
        Assert.Equal("missing", File.ReadAllText(file));
    }

    [Fact]
    public void MissingArgumentAndUnreachableUrl()
    {
        int code;
        // A single space is passed as the blank argument that must produce the usage error.
        Assert.StartsWith("ERRO;USO", Run(out code, " "));
        Assert.Equal(3, code);
        // The probed port is released and left closed, so the request to it cannot connect; that
        // case must end with exit code 1.
        var probe = new TcpListener(IPAddress.Loopback, 0);
        probe.Start();
        int port = ((IPEndPoint)probe.LocalEndpoint).Port;
        probe.Stop();
        Assert.StartsWith("ERRO;", Run(out code, "http://127.0.0.1:" + port + "/x", "", "2"));
        Assert.Equal(1, code);
    }
}

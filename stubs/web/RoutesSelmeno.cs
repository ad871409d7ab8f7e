// Stand-in routes for the licence and activation API that SELMENO, SOLICITACHAVE (APISOLICITACHAVE.EXE)
// and CHAVEVIRTUAL call (hosts servidor-api.example, servidor-licencas.example, licensing.example and
// registro.example: one back end under several anonymised names). Not that service: it holds no
// licence, registration or installation, so every lookup comes back empty and every activation,
// installation or change is refused, each in the form its caller reads as refused or not found:
// an empty object {} or an empty list [] for JSON lookups and updates, a count of 0 for apitotins,
// 0 for apidelins, {"cod":2,...} for apivalnerousu and a JSON string other than "ok" for apivalnero.
// The root answers (the callers only test that it is reachable).
using System;

namespace WebStandIn
{
    public static class RoutesSelmeno
    {
        // The path after the route's name: "/apiconregistro/T21234" -> "T21234".
        private static string Rest(Request request, string name)
        {
            string path = Uri.UnescapeDataString(request.Path.TrimStart('/'));
            return path.Length > name.Length ? path.Substring(name.Length + 1) : "";
        }

        private static string Quote(string text)
        {
            return "\"" + (text ?? "").Replace("\\", "\\\\").Replace("\"", "\\\"") + "\"";
        }

        [Route("servidor-api.example/")]
        [Route("servidor-licencas.example/")]
        [Route("licensing.example/")]
        [Route("registro.example/")]
        public static Response Root(Request request)
        {
            return Response.Text("API " + request.Host + ": nenhuma licenca registrada", 200, "text/plain; charset=utf-8");
        }

        // GET apivalnero/<nserie|idve>&<uname>&<cname>: "ok" only for a registered installation.
        [Route("servidor-api.example/apivalnero/*")]
        public static Response Valnero(Request request)
        {
            return Response.Text(Quote("nao registrado: " + Rest(request, "apivalnero")));
        }

        // GET apivalnerousu?nserie0=&uname=&cname=
        [Route("servidor-api.example/apivalnerousu")]
        public static Response ValneroUsu(Request request)
        {
            string who = request.Query["nserie0"] + " * " + request.Query["uname"] + " * " + request.Query["cname"];
            return Response.Text("{\"cod\":2,\"msg\":" + Quote("NAO REGISTRADO: " + who) + "}");
        }

        // Lookups of a serial, a version or an installation: nothing is held, so nothing is found.
        [Route("servidor-api.example/apiconregistro/*")]
        [Route("servidor-licencas.example/apiconregistro/*")]
        [Route("registro.example/apiconregistro/*")]
        [Route("servidor-api.example/apiconregistrova/*")]
        [Route("servidor-licencas.example/checklicense/*")]
        [Route("servidor-api.example/apiupddth/*")]
        [Route("servidor-api.example/apiupdtxt/*")]
        [Route("servidor-api.example/apiconatu/*")]
        public static Response NotFound(Request request)
        {
            return Response.Text("{}");
        }

        // Lists of installations of a serial or registrations of a CPF/CNPJ: empty.
        [Route("servidor-api.example/apilisins/*")]
        [Route("licensing.example/apilisins/*")]
        [Route("registro.example/apilisregistro/*")]
        public static Response EmptyList(Request request)
        {
            return Response.Text("[]");
        }

        // GET apitotins/<nserie><tipo>: activations counted for that serial.
        [Route("servidor-api.example/apitotins/*")]
        [Route("servidor-licencas.example/apitotins/*")]
        public static Response TotIns(Request request)
        {
            return Response.Text("0", 200, "text/plain");
        }

        // PUT installations and records, POST apiupdcadastro: nothing is registered or changed.
        [Route("servidor-api.example/apiupdins")]
        [Route("servidor-api.example/apiupdins000")]
        [Route("servidor-api.example/apiupdnreg")]
        [Route("servidor-api.example/apiupdcadastro")]
        public static Response Refuse(Request request)
        {
            return Response.Text("{}");
        }

        // PUT apidelins {nserie0, uname, cname}: 0 = not found, not deleted.
        [Route("servidor-api.example/apidelins")]
        [Route("licensing.example/apidelins")]
        public static Response DelIns(Request request)
        {
            return Response.Text("0", 200, "text/plain");
        }
    }
}

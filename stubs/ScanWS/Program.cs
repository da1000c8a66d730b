// Stand-in for the warehouse service, the ScanWS codeunit of an ERP that can't be had here. A plain
// SOAP 1.1 server on 127.0.0.1 that answers the four ScanWS operations. Every screen is computed from
// the request and from the state that the client sends back in its response; none is canned.
// Usage: ScanWS.exe PORT [USER PASSWORD]; with a user and a password it asks for Basic credentials.
using System;
using System.Globalization;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

internal static class Program
{
    private static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
    private static readonly XNamespace Codeunit = "urn:microsoft-dynamics-schemas/codeunit/ScanWS";
    private static readonly XNamespace View = "urn:microsoft-dynamics-nav/xmlports/x11155076";
    private const string NoItem = "Item No. must have a value.";

    private class Fault : Exception
    {
        public Fault(string message) : base(message) { }
    }

    private static void Main(string[] args)
    {
        HttpListener listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + args[0] + "/");
        if (args.Length > 2)
        {
            listener.AuthenticationSchemes = AuthenticationSchemes.Basic;
        }
        listener.Start();
        Console.WriteLine("ScanWS stand-in listening on http://127.0.0.1:" + args[0] + "/");
        while (true)
        {
            HttpListenerContext context = listener.GetContext();
            try
            {
                Answer(context, args);
            }
            catch (Exception e)
            {
                Console.Error.WriteLine(e);
                context.Response.StatusCode = 500;
            }
            context.Response.Close();
        }
    }

    private static void Answer(HttpListenerContext context, string[] args)
    {
        HttpListenerBasicIdentity identity = context.User == null ? null : context.User.Identity as HttpListenerBasicIdentity;
        if (args.Length > 2 && (identity == null || identity.Name != args[1] || identity.Password != args[2]))
        {
            context.Response.StatusCode = 401;
            context.Response.AddHeader("WWW-Authenticate", "Basic realm=\"ScanWS\"");
            return;
        }
        XElement body = XDocument.Load(context.Request.InputStream).Root.Element(Soap + "Body").Elements().First();
        string action = context.Request.Headers["SOAPAction"].Trim('"');
        XElement result;
        try
        {
            switch (action.Substring(action.LastIndexOf(':') + 1))
            {
                case "Post":
                    result = new XElement(Codeunit + "Post_Result", new XElement(Codeunit + "response", Post(Child(body, "request"), Child(body, "response"))));
                    break;
                case "PostException":
                    result = new XElement(Codeunit + "PostException_Result", new XElement(Codeunit + "response",
                        Reply("ERROR", new[] { "ERROR", Value(body, "exception"), "ENTER=Back" }, new[] { 13 }, Receipts(Child(body, "response")), beepSeq: "")));
                    break;
                case "PostGeoLocations":
                    Console.WriteLine(Value(body, "xml"));
                    result = new XElement(Codeunit + "PostGeoLocations_Result");
                    break;
                case "StandardNavError":
                    result = new XElement(Codeunit + "StandardNavError_Result", new XElement(Codeunit + "return_value", Value(body, "exception") == NoItem));
                    break;
                default:
                    throw new Fault("Unknown SOAPAction " + action);
            }
        }
        catch (Fault e)
        {
            context.Response.StatusCode = 500;
            result = new XElement(Soap + "Fault", new XElement("faultcode", "soap:Client"), new XElement("faultstring", e.Message));
        }
        byte[] reply = Encoding.UTF8.GetBytes(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap),
            new XElement(Soap + "Body", result)).ToString(SaveOptions.DisableFormatting));
        context.Response.ContentType = "text/xml; charset=utf-8";
        context.Response.OutputStream.Write(reply, 0, reply.Length);
    }

    /// <summary>
    /// The next screen: from the view the request names, its key and the typed values (rows 2
    /// and 4 of RECEIVE), and the receipts and refreshes carried in the client's response.
    /// </summary>
    private static object[] Post(XElement request, XElement response)
    {
        string key = Value(request, "ViewNo") + ":" + Value(request, "Key");
        string item = Typed(request, 2), quantity = Typed(request, 4);
        int receipts = Receipts(response), received;
        switch (key)
        {
            case "RECEIVE:13":
                if (item == "")
                {
                    throw new Fault(NoItem);
                }
                if (int.TryParse(quantity, NumberStyles.None, CultureInfo.InvariantCulture, out received) && received > 0)
                {
                    return Receive(receipts + 1, "", "", "Received " + received + " x " + item, null);
                }
                return Receive(receipts, item, quantity, "Quantity must be a number", "0,200,200");
            case "RECEIVE:27":
                return Reply("RECEIVE", new[] { "Bye" }, new int[0], receipts, kill: true);
            case "RECEIVE:112":
            case "COUNTER:0":
                int refreshes = key == "COUNTER:0" ? Variable(response, "viewvariable", "REFRESHES") + 1 : 0;
                return Reply("COUNTER", new[] { "COUNTER", "Refreshes: " + refreshes, "ESC=Back" }, new[] { 27 }, receipts, autopostback: 1000,
                    extra: Pair("viewvariable", "REFRESHES", refreshes));
            default:
                return Receive(receipts, item, quantity, "", null);
        }
    }

    private static object[] Receive(int receipts, string item, string quantity, string message, string beepSeq)
    {
        object[] reply = Reply("RECEIVE", new[] { "RECEIVE", "Item No.", item.PadRight(10, '_'), "Quantity", quantity.PadRight(5, '_'), message,
            "Receipts: " + receipts, "ESC=Quit F1=Counter" }, new[] { 27, 112 }, receipts, beepSeq);
        ((XElement)reply[3]).SetElementValue(View + "input", true);
        ((XElement)reply[5]).SetElementValue(View + "input", true);
        return reply;
    }

    /// <summary>
    /// A response: the view, one viewline a row, the view actions, and the session variable
    /// RECEIPTS (with any view variable) that the client hands back with its next request.
    /// </summary>
    private static object[] Reply(string viewNo, string[] rows, int[] actions, int receipts, string beepSeq = null, bool kill = false,
        int autopostback = 0, XElement extra = null)
    {
        return new object[] { new XElement(View + "ScanView", new XElement(View + "ViewNo", viewNo), new XElement(View + "KillSession", kill),
                new XElement(View + "Beep", beepSeq != null), new XElement(View + "BeepSeq", beepSeq), new XElement(View + "autopostback", autopostback)) }
            .Concat(rows.Select((text, row) => new XElement(View + "viewline", new XElement(View + "viewno", viewNo), new XElement(View + "lineno", row),
                new XElement(View + "linetext", text), new XElement(View + "input", false))))
            .Concat(actions.Select(action => new XElement(View + "viewaction", new XElement(View + "viewno", viewNo), new XElement(View + "key", action))))
            .Concat(new[] { Pair("sessionvariable", "RECEIPTS", receipts), extra }).ToArray();
    }

    private static XElement Pair(string kind, string code, int value)
    {
        return new XElement(View + kind, new XElement(View + "code", code), new XElement(View + "value", value));
    }

    private static int Receipts(XElement response)
    {
        return Variable(response, "sessionvariable", "RECEIPTS");
    }

    private static int Variable(XElement response, string kind, string code)
    {
        return Children(response, kind).Where(pair => Value(pair, "code") == code).Select(pair => int.Parse(Value(pair, "value"))).FirstOrDefault();
    }

    private static string Typed(XElement request, int row)
    {
        return Children(request, "rtnline").Where(line => Value(line, "line") == row.ToString()).Select(line => Value(line, "text")).FirstOrDefault() ?? "";
    }

    // Elements are found by local name, whatever their namespace.
    private static XElement[] Children(XElement parent, string name)
    {
        return parent == null ? new XElement[0] : parent.Elements().Where(child => child.Name.LocalName == name).ToArray();
    }

    private static XElement Child(XElement parent, string name)
    {
        return Children(parent, name).FirstOrDefault();
    }

    private static string Value(XElement parent, string name)
    {
        XElement child = Child(parent, name);
        return child == null ? null : child.Value;
    }
}

// Stand-ins for the two servers the suite talks to, which cannot be had here: the update server
// (Help > Check For Updates) and the licence server (License > Enter License Key). They listen on
// this machine only, at the addresses MelsaNorResource.resx gives:
//   update   http://127.0.0.1:8731/update   status 1 when the posted version is the newest or newer
//   licence  http://127.0.0.1:8732/activate always refuses (status 0)
// Start: mono StandIns.exe NEWEST_VERSION   (for example 1.0.1)
using System;
using System.IO;
using System.Net;
using System.Threading;
using System.Web;

class StandIns
{
    static Version newest;

    static void Main(string[] args)
    {
        newest = new Version(args[0]);
        Serve("http://127.0.0.1:8731/update/", Update);
        Serve("http://127.0.0.1:8732/activate/", Activate);
        Console.WriteLine("listening");
        Thread.Sleep(Timeout.Infinite);
    }

    static void Serve(string prefix, Func<string, string> answer)
    {
        var listener = new HttpListener();
        listener.Prefixes.Add(prefix);
        listener.Start();
        new Thread(() =>
        {
            while (true)
            {
                HttpListenerContext context = listener.GetContext();
                string body = new StreamReader(context.Request.InputStream).ReadToEnd();
                Console.WriteLine(context.Request.Url.AbsolutePath + " " + body);
                string reply = answer(body);
                if (reply == null)
                    context.Response.StatusCode = 400;
                else
                    using (var writer = new StreamWriter(context.Response.OutputStream))
                        writer.Write(reply);
                context.Response.Close();
            }
        }) { IsBackground = true }.Start();
    }

    // The posted form is "appid=MS&version=a.b.c"; without a version the request is refused.
    static string Update(string body)
    {
        Version posted;
        if (!Version.TryParse(HttpUtility.ParseQueryString(body)["version"] ?? "", out posted))
            return null;
        return "<reply><status>" + (posted >= newest ? "1" : "0") + "</status></reply>";
    }

    static string Activate(string body)
    {
        return "<reply><status>0</status><message>License key refused.</message></reply>";
    }
}

// Stand-in for the licence activation server (a web service of the maker, which can't be had). TripCon
// posts its activation request there ("tca=" and the request as JSON: e-mail, serial numbers, system
// code ...) to the address of its setting ActivationServer. This stand-in reads the request and
// always refuses it: the answer is state 2 with the reason; it never issues a licence file.
//   ActivationServer.exe [address]   serves at the address (default http://127.0.0.1:47801/) until ended
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Json;
using System.Text;
using System.Threading;

namespace ActivationServer
{
    [DataContract]
    internal class Request
    {
        [DataMember] public string Email;
        [DataMember] public List<string> SerialNumbers;
        [DataMember] public string SystemCode;
    }

    [DataContract]
    internal class Answer
    {
        [DataMember(Order = 0)] public int state = 2;
        [DataMember(Order = 1)] public string comment;
    }

    public static class Server
    {
        /// <summary>Serves at the address (e.g. http://127.0.0.1:47801/) on a background thread until the listener is stopped.</summary>
        public static HttpListener Start(string address)
        {
            var listener = new HttpListener();
            listener.Prefixes.Add(address);
            listener.Start();
            new Thread(() => Serve(listener)) { IsBackground = true }.Start();
            return listener;
        }

        private static void Serve(HttpListener listener)
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                string body;
                using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                    body = reader.ReadToEnd();
                var answer = new Answer { comment = Refusal(body) };
                var json = new MemoryStream();
                new DataContractJsonSerializer(typeof(Answer)).WriteObject(json, answer);
                context.Response.ContentType = "application/json";
                context.Response.OutputStream.Write(json.ToArray(), 0, (int)json.Length);
                context.Response.Close();
            }
        }

        /// <summary>The reason of the refusal, after what the request holds.</summary>
        private static string Refusal(string body)
        {
            if (!body.StartsWith("tca=")) return "No activation request.";
            Request request;
            try
            {
                using (var ms = new MemoryStream(Encoding.UTF8.GetBytes(body.Substring(4))))
                    request = (Request)new DataContractJsonSerializer(typeof(Request)).ReadObject(ms);
            }
            catch (SerializationException) { return "The activation request can't be read."; }
            return string.Format("No licence is issued to {0} for the serial numbers {1} (system code '{2}'): this activation server refuses every request.",
                request.Email, string.Join(", ", request.SerialNumbers ?? new List<string>()), request.SystemCode);
        }

        public static void Main(string[] args)
        {
            string address = args.Length > 0 ? args[0] : "http://127.0.0.1:47801/";
            Start(address);
            Console.WriteLine("Activation server stand-in at {0}: refuses every request.", address);
            Thread.Sleep(Timeout.Infinite);
        }
    }
}

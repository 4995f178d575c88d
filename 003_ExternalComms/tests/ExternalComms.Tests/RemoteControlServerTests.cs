using System;
using System.Diagnostics;
using System.IO;
using System.IO.Ports;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;
using System.Xml;
using ExternalComms;
using Xunit;

/// <summary>
/// The remote-control server as the program wires it: a handler on ExternalCommController, a
/// server initialised and switched on, StartComm; a client sends one XML request.
/// </summary>
public class RemoteControlServerTests
{
    /// <summary>Answers &lt;R&gt;name of the request's root&lt;/R&gt;, or nothing for &lt;Silent/&gt;.</summary>
    private static XmlDocument Handler(XmlDocument request)
    {
        if (request.DocumentElement.Name == "Silent")
            return null;
        XmlDocument response = new XmlDocument();
        response.LoadXml("<R>" + request.DocumentElement.Name + "</R>");
        return response;
    }

    private static int FreePort()
    {
        TcpListener l = new TcpListener(IPAddress.Loopback, 0);
        l.Start();
        int port = ((IPEndPoint)l.LocalEndpoint).Port;
        l.Stop();
        return port;
    }

    private static ExternalCommController StartTcp(int port)
    {
        ExternalCommController controller = new ExternalCommController();
        controller.processXMLRequest = Handler;
        controller.InitSocketServer((uint)port);
        controller.SocketServerOn = true;
        controller.StartComm();
        return controller;
    }

    /// <summary>Sends one request on a new connection and returns all the server sent before closing.</summary>
    private static string Ask(int port, string request, int delayBeforeSendMs = 0)
    {
        return AskInChunks(port, delayBeforeSendMs, request);
    }

    /// <summary>As Ask, the request sent in the chunks given, 50 ms apart.</summary>
    private static string AskInChunks(int port, int delayBeforeSendMs, params string[] chunks)
    {
        using (TcpClient client = new TcpClient())
        {
            client.Connect(IPAddress.Loopback, port);
            client.ReceiveTimeout = 5000;
            NetworkStream stream = client.GetStream();
            Thread.Sleep(delayBeforeSendMs);
            for (int i = 0; i < chunks.Length; i++)
            {
                if (i > 0) Thread.Sleep(50);
                byte[] bytes = Encoding.ASCII.GetBytes(chunks[i]);
                stream.Write(bytes, 0, bytes.Length);
            }
            MemoryStream reply = new MemoryStream();
            stream.CopyTo(reply);
            return Encoding.ASCII.GetString(reply.ToArray());
        }
    }

    /// <summary>
    /// Over a pty pair made by socat: sends the request in the chunks given, 50 ms apart, to a
    /// serial server and returns the first replyLength bytes of its reply, or null where the
    /// machine gives no serial port. Mono opens a pty as a serial port only with the pty shim
    /// (stubs/) preloaded (LD_PRELOAD); without socat or the shim the test has nothing to run on.
    /// </summary>
    private static string AskSerial(int replyLength, params string[] chunks)
    {
        string preload = Environment.GetEnvironmentVariable("LD_PRELOAD") ?? "";
        if (!File.Exists("/usr/bin/socat") || !preload.Contains("pty"))
        {
            Console.WriteLine("No serial port on this machine (socat and the pty shim are needed): serial test not run");
            return null;
        }
        string dir = Path.Combine(Path.GetTempPath(), "extcomm-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(dir);
        string serverEnd = Path.Combine(dir, "server"), clientEnd = Path.Combine(dir, "client");
        Process socat = Process.Start(new ProcessStartInfo("socat",
            "pty,raw,echo=0,link=" + serverEnd + " pty,raw,echo=0,link=" + clientEnd) { UseShellExecute = false });
        ExternalCommController controller = new ExternalCommController();
        try
        {
            for (int i = 0; i < 50 && !(File.Exists(serverEnd) && File.Exists(clientEnd)); i++)
                Thread.Sleep(100);
            controller.processXMLRequest = Handler;
            controller.InitSerialPortServer(serverEnd, 115200, Parity.None, 8, StopBits.One);
            controller.SerialPortServerOn = true;
            controller.StartComm();

            using (FileStream client = new FileStream(clientEnd, FileMode.Open, FileAccess.ReadWrite))
            {
                for (int i = 0; i < chunks.Length; i++)
                {
                    if (i > 0) Thread.Sleep(50);
                    byte[] part = Encoding.ASCII.GetBytes(chunks[i]);
                    client.Write(part, 0, part.Length);
                    client.Flush();
                }
                byte[] buffer = new byte[replyLength];
                int got = 0;
                Thread reader = new Thread(() =>
                {
                    while (got < buffer.Length)
                    {
                        int n = client.Read(buffer, got, buffer.Length - got);
                        if (n <= 0) break;
                        got += n;
                    }
                });
                reader.IsBackground = true;
                reader.Start();
                reader.Join(5000);
                return Encoding.ASCII.GetString(buffer, 0, got);
            }
        }
        finally
        {
            controller.StopComm();
            socat.Kill();
            Directory.Delete(dir, true);
        }
    }

    [Fact]
    public void TcpRequestIsAnsweredWithTheHandlersReply()
    {
        int port = FreePort();
        ExternalCommController controller = StartTcp(port);
        try
        {
            Assert.Equal("<R>DALROTORemoteRequest</R>", Ask(port, "<DALROTORemoteRequest><AmpDataRequest ampMAC=\"\" ampName=\"A\"/></DALROTORemoteRequest>", 200));
        }
        finally
        {
            controller.StopComm();
        }
    }

    [Fact]
    public void TcpGetsNoReplyWhenTheHandlerReturnsNothingOrTheRequestIsNotXml()
    {
        int port = FreePort();
        ExternalCommController controller = StartTcp(port);
        try
        {
            Assert.Equal("", Ask(port, "<Silent/>"));
            Assert.Equal("", Ask(port, "<Broken>"));
            // the server still serves the next connection
            Assert.Equal("<R>Next</R>", Ask(port, "<Next/>"));
        }
        finally
        {
            controller.StopComm();
        }
    }

    [Fact]
    public void SerialRequestIsAnsweredWithTheHandlersReply()
    {
        string expected = "<R>DALROTORemoteRequest</R>";
        string reply = AskSerial(expected.Length, "<DALROTORemoteRequest/>");
        if (reply != null)
            Assert.Equal(expected, reply);
    }

    [Fact]
    public void TcpRequestLongerThan1024BytesIsAnswered()
    {
        int port = FreePort();
        ExternalCommController controller = StartTcp(port);
        try
        {
            StringBuilder request = new StringBuilder("<DALROTORemoteRequest>");
            for (int i = 0; i < 40; i++)
                request.Append("<GroupDataRequest groupName=\"Group " + i + "\"/>");
            request.Append("</DALROTORemoteRequest>");
            Assert.True(request.Length > 1024);
            Assert.Equal("<R>DALROTORemoteRequest</R>", Ask(port, request.ToString()));
        }
        finally
        {
            controller.StopComm();
        }
    }

    [Fact]
    public void TcpRequestArrivingInTwoChunksIsAnswered()
    {
        int port = FreePort();
        ExternalCommController controller = StartTcp(port);
        try
        {
            Assert.Equal("<R>DALROTORemoteRequest</R>", AskInChunks(port, 0, "<DALROTORemoteRequest><AmpDataRequest ampMAC=\"\" ", "ampName=\"A\"/></DALROTORemoteRequest>"));
        }
        finally
        {
            controller.StopComm();
        }
    }

    /// <summary>
    /// A request that reaches the serial port in two chunks, 50 ms apart, is answered as one
    /// request (each chunk alone is no XML document and gets no reply).
    /// </summary>
    [Fact]
    public void SerialRequestArrivingInTwoChunksIsAnswered()
    {
        string expected = "<R>DALROTORemoteRequest</R>";
        string reply = AskSerial(expected.Length, "<DALROTORemoteRequest><AmpDataRequest ampMAC=\"\" ", "ampName=\"A\"/></DALROTORemoteRequest>");
        if (reply != null)
            Assert.Equal(expected, reply);
    }
}

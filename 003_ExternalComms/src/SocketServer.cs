/*
 * Runs a TCP server on one port across the loopback and host-name addresses. start starts a
 * listener per distinct address and hands the list to a session whose polling thread accepts
 * connections; each connection gets its own thread that reads one ASCII request, passes it to
 * getResponse, sends any non-null reply and closes. stop aborts the polling thread and stops the
 * same listeners.
 */
namespace ExternalComms
{
    using System;
    using System.Collections.Generic;
    using System.Net;
    using System.Net.Sockets;
    using System.Text;
    using System.Threading;

    class SocketServer
    {
        // Timeout for socket listener.
        private AutoResetEvent _waitHandle = new AutoResetEvent(false);

        private List<TcpListener> tcpListeners;
        uint port;
        public GetResponse getResponse;
        private Thread serverThread;
        /*
         * Constructor of SocketServer,
         * initialize serverPort
         */
        public SocketServer(uint Port)
        {
            // A port outside 1 to 65535 is ignored, leaving port at 0, and a listener on port 0
            // takes a port the system chooses.
            this.Port = Port;
        }

        /*
         * Port, set and get port number.
         */
        public uint Port
        {
            get { return port; }
            set
            {
                // a reference of
                // http://en.wikipedia.org/wiki/Port_(computer_networking)
                if (value > 0 && value <= 0xFFFF)
                    this.port = value;
            }
        }

        /*
         * start(): initialize communication entity with the port
         * number of the server.
         */
        public void start()
        {
            tcpListeners = new List<TcpListener>();
            IPAddress[] listenerAddress = Dns.GetHostEntry("localhost").AddressList;
            List<IPAddress> ignoreAddress = new List<IPAddress>(listenerAddress);
            foreach (IPAddress address in listenerAddress)
                tcpListeners.Add(new TcpListener(address, (int)this.port));

            TcpListener machineListener;
            // Adds the host name's addresses, skipping any already in the localhost list so no
            // address gets two listeners.
            foreach (IPAddress address in Dns.GetHostAddresses(Dns.GetHostName()))
            {
                machineListener = new TcpListener(address, (int)this.port);
                if (!ignoreAddress.Contains(address))
                    tcpListeners.Add(machineListener);

            }

            foreach (TcpListener listener in tcpListeners)
            {
                listener.Start();
            }

            // The session holds this same list object, which stop later walks to stop each
            // listener.
            CommSession session = new CommSession(ref tcpListeners);
            // The callback is copied now; assigning getResponse after start has no effect on the
            // session.
            session.getResponse = this.getResponse;
            this.serverThread = new Thread(new ThreadStart(session.ProcessThread));
            this.serverThread.Name = "Socket Server Thread";            
            this.serverThread.Start();
        }

        /*
         * stop() closes the server socket TCP connection.
         */
        public void stop()
        {

            if (this.serverThread != null)
            {
                if (this.serverThread.IsAlive)
                {
                    // Threads already serving accepted connections are not aborted; they finish
                    // and close their own sockets.
                    this.serverThread.Abort();
                }
            }

            if (tcpListeners != null)
            {
                foreach (TcpListener listener in tcpListeners)
                {
                    listener.Stop();
                }
            }
            // Nothing sets _waitHandle, so this blocks for the full 100 ms.
            Wait(100);
        }

        //Helper for wait.
        private void Wait(int theTimeOut)
        {
            if (theTimeOut > 0)
                _waitHandle.WaitOne(theTimeOut, false);
        }
    }

    class CommSession
    {
        List<TcpListener> _tcpListeners;
        public GetResponse getResponse;

        public CommSession(ref List<TcpListener> listeners)
        {
            _tcpListeners = listeners;
        }

        public void ProcessThread()
        {
            try
            {
                // Polls Pending on every listener, pausing 10 ms between passes.
                while (true)
                {
                    // Pending does not block, so each pass checks all listeners and accepts at
                    // most one connection from each.
                    Thread.Sleep(10);
                    foreach (TcpListener listener in _tcpListeners)
                    {
                        if (listener.Pending())
                        {
                            // AcceptSocket returns at once here because Pending reported a waiting
                            // connection.
                            Socket socket = listener.AcceptSocket();

                            Thread t = new Thread(new ParameterizedThreadStart(ProcessRequest));
                            t.Name = "Socket Server Session Thread";
                            t.Start(socket);
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // An exception, such as the abort from stop or Pending on a stopped listener, ends
                // the accept loop and is only logged.
                Console.WriteLine(e.StackTrace);
            }
        }

        protected void ProcessRequest(object socket)
        {
            Socket thisSocket = (Socket)socket;
            byte[] buffer = new byte[1024];
            try
            {
                // Waits for the request and reads all that arrives until the connection has been
                // quiet for 100 ms, the buffer growing past 1024 bytes for a longer request.
                int receivedBytes = thisSocket.Receive(buffer, 0, buffer.Length, SocketFlags.None);
                // Poll waits up to 100000 microseconds (100 ms) and also returns true when the
                // peer closes, where Available 0 ends the loop. E.g. a 1500-byte request: the
                // first Receive takes 1024, Available reports 476, the buffer grows to 1500 and
                // the rest is read.
                while (thisSocket.Poll(100000, SelectMode.SelectRead) && thisSocket.Available > 0)
                {
                    Array.Resize(ref buffer, receivedBytes + thisSocket.Available);
                    receivedBytes += thisSocket.Receive(buffer, receivedBytes, buffer.Length - receivedBytes, SocketFlags.None);
                }
                // A Receive of 0 bytes means the peer closed, and an empty string still reaches
                // getResponse.
                string requestString = System.Text.Encoding.ASCII.GetString(buffer, 0, receivedBytes);

                if (getResponse != null)
                {
                    string response = getResponse(requestString);
                    if (response != null)
                    {
                        // A null response sends nothing and the connection is simply closed.
                        thisSocket.Send(Encoding.ASCII.GetBytes(response));
                    }
                }
            }
            catch (Exception error)
            {
                Console.WriteLine(error.StackTrace);
            }
            // Reached after success or a caught exception, so every accepted socket is closed.
            thisSocket.Close();
        }
    }
}

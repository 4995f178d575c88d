/*
 * Serves one serial port: start opens it through a session whose loop, on a named thread, gathers
 * each burst of incoming bytes into one ASCII request, hands it to getResponse and writes back any
 * non-null reply. The callback is copied into the session when start runs, so it must be assigned
 * first. stop aborts that thread, and the abort lands in the session's catch block, where the port
 * is closed.
 */
namespace ExternalComms
{
    using System;
    using System.IO.Ports;
    using System.Text;
    using System.Threading;

    class SerialPortServer
    {
        private SerialPort COMPort;
        private string COMPortName;
        private int COMPortBaudRate;
        private Parity COMPortParity;
        private int COMPortDataBits;
        private StopBits COMPortStopBits;

        public GetResponse getResponse = null;

        private Thread serverThread;

        public SerialPortServer(string portName, int baudRate, Parity parity, 
            int dataBits, StopBits stopBits)
        {
            // An empty name leaves COMPort null, and start then fails when the session reads
            // IsOpen on it.
            if (portName != "")
            {
                COMPort = new SerialPort(portName, baudRate, parity, dataBits, stopBits);
            }
        }

       public SerialPortServer(string portName)
        {
            if (portName != "")
            {
                COMPort = new SerialPort(portName);
            }
        }
       
        /*
         * PortName, set and get the name of the serial port.
         */
        public string PortName
        {
            get
            {
                return COMPortName;
            }
            set
            {
                int p;
                // Accepts only COM followed by an integer: "COM12" is stored because "12" parses,
                // while "COM" or "COMA" is silently ignored.
                if (value != null)
                    if (value.Length > 3)
                        if (value.StartsWith("COM"))
                            if (int.TryParse(value.Substring(3), out p))
                                COMPortName = value;
            }
        }

        /*
         * BaudRate, get and set the baud rate of the IO.
         */
        public int BaudRate
        {
            get
            {
                return COMPortBaudRate;
            }
            set
            {
                // Negative rates are stored as positive, e.g. -9600 becomes 9600; int.MinValue
                // makes Math.Abs throw OverflowException.
                COMPortBaudRate = Math.Abs(value);
            }
        }

        /*
         * Parity, get and set the parity of the IO.
         */
        public Parity Parity
        {
            get
            {
                return COMPortParity;
            }
            set
            {
                COMPortParity = value;
            }
        }

        /*
         * DataBits, get and set the data bit of the IO.
         */
        public int DataBits
        {
            get
            {
                return COMPortDataBits;
            }
            set
            {
                // Values outside 5 to 9 are ignored and the previous value stays.
                if (value >= 5  && value <= 9)
                    COMPortDataBits = value;
            }
        }

        /*
         * StopBits, get and set the stop bits of the serial port.
         */
        public StopBits StopBits
        {
            get
            {
                return COMPortStopBits;
            }
            set
            {
                COMPortStopBits = value;
            }
        }

        /*
         * start the serial communication.
         */
        public void start()
        {
            // The session constructor opens the port on the caller's thread, so an open failure
            // surfaces from start itself.
            SerialPortSession session = new SerialPortSession(COMPort);
            // Copies the current callback; assigning getResponse after start does not reach the
            // running session.
            session.getResponse = getResponse;
            this.serverThread = new Thread(new ThreadStart(session.ProcessThread));
            this.serverThread.Name = "Serial Port Server Thread";            
            this.serverThread.Start();
        }

        /*
         * stop, close the serial port.
         */
        public void stop()
        {
            // The abort raises ThreadAbortException in ProcessThread, whose catch closes the port;
            // the caller then blocks for the full 1000 ms.
            if (this.serverThread != null)
                this.serverThread.Abort ();

            Wait(1000);
        }

        //Timeout for the listener.
        private AutoResetEvent _waitHandle = new AutoResetEvent(false);

        //Helper of wait
        private void Wait(int theTimeOut)
        {
            // Acts as a plain sleep: nothing in the class sets the handle, so WaitOne returns
            // after the timeout; zero or negative skips it.
            if (theTimeOut > 0)
                _waitHandle.WaitOne(theTimeOut, false);
        }
    }

    class SerialPortSession
    {
        SerialPort port;
        public GetResponse getResponse;

        public SerialPortSession(SerialPort serialPort)
        {
            port = serialPort;
            if (!port.IsOpen)
                port.Open();
        }

        private AutoResetEvent _waitHandle = new AutoResetEvent(false);

        public void ProcessThread()
        {
            // Buffer sized to the driver's read buffer, grown when a request is longer.
            byte[] data = new byte[port.ReadBufferSize];
            int readBytes;
            string request;
            try
            {
                while (true)
                {
                    // Polls every 25 ms until at least one byte is buffered.
                    while (port.BytesToRead == 0)
                        Wait(25);

                    // A request is all the bytes that arrive until the line has been quiet for
                    // 100 ms, so a message that comes in several chunks is one request.
                    readBytes = 0;
                    do
                    {
                        int waiting = port.BytesToRead;
                        // Grows the buffer to fit, e.g. 4000 bytes held plus 200 waiting in a
                        // 4096-byte buffer makes it 4200.
                        if (readBytes + waiting > data.Length)
                            Array.Resize(ref data, readBytes + waiting);
                        // Read may return fewer than waiting bytes, so the offset advances by the
                        // count actually read.
                        readBytes += port.Read(data, readBytes, waiting);
                        Wait(100);
                    } while (port.BytesToRead > 0);
                    // ASCII decoding turns any byte above 0x7F into '?'.
                    request = System.Text.Encoding.ASCII.GetString(data, 0, readBytes);   
                    // ProcessRequest catches its own exceptions, so a failing handler or write
                    // does not end this loop.
                    ProcessRequest(request);
                }
            } 
            catch (Exception error)
            {
                // Any exception, including the abort from stop, ends the loop for good: the port
                // is closed and the thread exits.
                if (port.IsOpen)
                    port.Close();

                Console.WriteLine(error.StackTrace);
            }
        }
        
        protected void ProcessRequest(string request)
        {
            try
            {
                if (getResponse != null)
                {
                    // A null response writes nothing, so the sender gets no reply; Write encodes
                    // the text with the port's Encoding.
                    string response = getResponse(request);
                    if (response != null)
                    {
                        port.Write(response);
                    }
                }

            }
            catch (Exception error)
            {
                Console.WriteLine(error.StackTrace);
            }
        }

        private void Wait(int theTimeOut)
        {
            if (theTimeOut > 0)
                _waitHandle.WaitOne(theTimeOut, false);
        }
    }
}

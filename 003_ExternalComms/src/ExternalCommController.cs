namespace ExternalComms
{
    using System.Xml;
    using System.IO;
    using System.IO.Ports;
    using System.Net.Sockets;

    /// <summary>
    /// Init must run before StartComm; setting a flag without the matching Init starts nothing.
    /// </summary>
    public class ExternalCommController
    {
        private SocketServer socketServer;
        private SerialPortServer serialPortServer;

        /*
         * ExternalCommController(), 
         * initialise management of ExternalCommunications
         */
        public ExternalCommController()
        {
        }

        // Flag to determine whether serial port server is to start 
        private bool serialServerOn;
        public bool SerialPortServerOn
        {
            get
            {
                return serialServerOn;
            }
            set
            {
                serialServerOn = value;
            }
        }

        // Flag to determine whether socket communication is to start
        private bool socketServerOn;
        public bool SocketServerOn
        {
            get
            {
                return socketServerOn;
            }
            set
            {
                socketServerOn = value;
            }
        }

        /// <summary>
        /// Host handler for parsed requests. While it is null, no request gets a reply.
        /// </summary>
        public ProcessXMLRequest processXMLRequest = null;

        /*
         * InitSocketServer(), 
         * 
         * creates socket server with referance to call back function
         * GetResponse()
         * 
         * uint port, port number in which the server is to listen on for
         * request.
         */
        public void InitSocketServer(uint port)
        {
            socketServer = new SocketServer(port);
            // The server copies this delegate into its session when it starts, so wire it before
            // StartComm.
            socketServer.getResponse = new GetResponse(GetResponse);
        }

        /*
         * StartComm(), 
         * starts external communication port via flags
         * socketServerOn and serialServerOn. 
         */
        public void StartComm()
        {
            // A server starts only when both its flag is set and it has been initialised.
            if (socketServerOn)
                if (socketServer != null)
                    socketServer.start();

            if (serialServerOn)
                if (serialPortServer != null)
                    serialPortServer.start();
        }

        /*
         * StopComm(),
         * stop the communication servers
         * 
         */
        public void StopComm()
        {
            // Stops both servers whatever the flags say. A server that was never initialised is
            // skipped.
            if (serialPortServer != null)
                serialPortServer.stop();

            if (socketServer != null)
                socketServer.stop();
        }

        /*
         * InitSerialPortSerer(), initialize the external communication to serial
         * port.
         * 
         * string portName: name of the serial port i.e. COM1, COM2, ...
         * int baudRate:    speed of the connection.
         * Parity parity:   determine parity for the connection.
         * int dataBits :   number of data bits for the connection.
         * StopBits stopBits; number of stop bits for the connection.
         */
        public void InitSerialPortServer(string portName, int baudRate, Parity parity, int dataBits, StopBits stopBits)
        {
            serialPortServer = new SerialPortServer(portName, baudRate, parity, dataBits, stopBits);
            serialPortServer.getResponse = new GetResponse(GetResponse);
        }

        /*
         * InitSerialPortServer(), initialize the external communication to serial
         * port with default values.
         * 
         * System Default Values
         *
         * int baudRate:    9600
         * Parity parity:   None
         * int dataBits:    8
         * StopBits stopBits;   One
         */
        public void InitSerialPortServer(string portName)
        {
            serialPortServer = new SerialPortServer(portName);
            serialPortServer.getResponse = new GetResponse(GetResponse);
        }

        /*
         * GetResponse(), a response to incoming request to external communication
         * port.
         * 
         * string request, a string could be a familiar 
         * request that the unit under test can respond with relevant information.
         * 
         * returns a string response
         * 
         */
        protected string GetResponse(string request)
        {
            // Validate incoming request to determine it is a valid XML
            if (new XMLValidator().ValidateXMLString(request))
            {
                if (processXMLRequest != null)
                {
                    // The validator's reader cannot be reused, so the request is parsed a second
                    // time here to build the document.
                    XmlDocument requestDoc = new XmlDocument();
                    // No resolver, so external entities and DTD references in a request are not
                    // fetched while loading.
                    requestDoc.XmlResolver = null;
                    requestDoc.LoadXml(request);

                    XmlDocument response = processXMLRequest(requestDoc);
                    if (response != null)
                    {
                        // InnerXml is the whole document as markup text, which the servers send
                        // back as-is.
                        return response.InnerXml;
                    }
                }
            }
            // Null tells the servers to send nothing back.
            return null;
        }
    }

    // Helper delegate for sockets and serial port server.
    internal delegate string GetResponse(string request);

    /*
     * XMLValidator, 
     * a helper class to determine and validate a XML document and string
     * 
     */
    class XMLValidator
    {
        /// <summary>
        /// One instance keeps one result at a time; GetResponse creates a fresh instance for each
        /// request.
        /// </summary>
        bool valid;

        /*
         *  ValidateXMLFile(), validate and xml file.
         */
        public bool ValidateXMLFile(string inputfile)
        {
            valid = true;
            XmlReader reader;

            XmlReaderSettings settings = new XmlReaderSettings();
            settings.CloseInput = true;
            settings.ValidationType = ValidationType.None;
            settings.ValidationEventHandler += new System.Xml.Schema.ValidationEventHandler(handler);

            reader = XmlReader.Create(inputfile, settings);
 
            // Reading to the end is the check. With ValidationType.None, malformed XML throws
            // XmlException from Read, and that exception reaches the caller instead of a false
            // return.
            while (reader.Read())
            {
            }
            reader.Close();
            settings.ValidationEventHandler -= handler;

            return valid;
        }

        /*
         * ValidateXMLString(), validate xml string
         */
        public bool ValidateXMLString(string inputstring)
        {
            valid = true;
            StringReader stringReader = new StringReader(inputstring);
            XmlReader reader;

            XmlReaderSettings settings = new XmlReaderSettings();
            settings.CloseInput = true;
            settings.ValidationType = ValidationType.None;
            settings.ValidationEventHandler += new System.Xml.Schema.ValidationEventHandler(handler);

            reader = XmlReader.Create(stringReader, settings);

            while (reader.Read())
            {
            }
            reader.Close();
            settings.ValidationEventHandler -=handler;

            return valid;
        }

        // determine the validation of the XML
        void handler(object sender, System.Xml.Schema.ValidationEventArgs e)
        {
            valid = false;
        }
    }
}

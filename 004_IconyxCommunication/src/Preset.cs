/*
 * Loads a map of coefficients from XML, reads each coefficient's current value from a device over
 * SNMP, and packs those values into 256-byte blocks for a preset. LoadXMLFile fills the shared
 * coeffList, and it must run before the other methods, which all work from that list.
 * ReadTheValues sets DeviceValue on each entry. StoreTheValues and GiveTheValues then turn each
 * value into four bytes, pad the data with 0xff to five blocks and split it. StoreTheValues also
 * sends every block through IconyxCom, each behind a command header.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading;
using System.Xml.Linq;
using Microsoft.VisualBasic;
using SnmpLibrary;

namespace IconyxCommunication {
  internal sealed class Preset {
    #region VARIABLES
    private IconyxCom com;
    private List<Coeff> coeffList = new List<Coeff>();
    /// <summary>
    /// The event is static, so every instance shares it, and it starts signaled. The first Wait
    /// returns at once and resets the event. Nothing here sets it again, so each later Wait blocks
    /// for its full timeout.
    /// </summary>
    private static AutoResetEvent waitEvent = new AutoResetEvent(true);
    /// <summary>
    /// Five blocks of 256 bytes give 1280 bytes, which is room for 320 four-byte coefficients.
    /// </summary>
    private int BLOCKS = 5;
    private string path;
    private string currentDSPValuesFilename = @"CurrentDSPValues.txt";
    /// <summary>
    /// ClearSector indexes this array with the preset number, so only presets 0 to 3 map to a
    /// sector.
    /// </summary>
    private byte[] sectors = { 0x00, 0x1D, 0x1F, 0x21 };
    #endregion

    public Preset(IconyxCom newCom) {
      com = newCom;
      path = System.Windows.Forms.Application.StartupPath;
    }

    #region XML
    public void LoadXMLFile(string filename) {
      // The list is cleared first, so a missing element or attribute or a non-numeric id or offset
      // throws and leaves the list empty.
      coeffList.Clear();

      List<Coeff> tempList = new List<Coeff>();

      var xdoc = XDocument.Load(filename);

      var fileFormat = xdoc.Element("dsp_conductor_control_map").Element("devices");

      int count = 0;
      foreach(var device in fileFormat.Elements("device")) {
        int devID = Convert.ToInt32(device.Attribute("id").Value);
        string devPath = device.Attribute("path").Value;
        foreach(var coeff in device.Elements("coefficient")) {
          string mode = coeff.Attribute("mode").Value;
          string name = coeff.Attribute("name").Value;
          int offset = Convert.ToInt32(coeff.Attribute("offset").Value);
          string oid = coeff.Attribute("oid").Value;
          if(mode == "RW") {
            tempList.Add(new Coeff { DeviceID = devID, DevicePath = devPath, Name = name, Offset = offset, OID = oid });

            count++;
          }
        }
      }
      // Sorting by offset fixes the byte order that GetBytesInList produces, and it keeps list
      // position i matched to the i-th SNMP value.
      coeffList = tempList.OrderBy(x => x.Offset).ToList();
    }
    #endregion

    #region READ THE VALUES
    public bool ReadTheValues(string ipAddress, ref Semaphore snmpSema) {
      Snmp snmp = new Snmp { Agent = ipAddress };
      snmp.Retries = 3;
      snmp.Timeout = 250;
      // The caller's semaphore limits SNMP access; both return paths release it.
      snmpSema.WaitOne();
      List<string> oidList = new List<string>();
      List<int> firstPassValues = new List<int>(), secondPassValues = new List<int>();

      for(int t = 0; t < 3; t++) {
        oidList.Clear();
        firstPassValues.Clear();
        secondPassValues.Clear();
        for(int i = 0; i < coeffList.Count; ++i) {
          oidList.Add(coeffList[i].OID);

          // OIDs are sent in batches of 30, plus a final partial batch. With 65 coefficients, the
          // requests go out at i = 29, 59 and 64, with 30, 30 and 5 OIDs.
          if((((i + 1) % 30) == 0) || (i == (coeffList.Count - 1))) {
            try {
              object[][] values = snmp.GetBulk(oidList.ToArray(), true);
              for(int j = 0; (j < values.Length); j++) {
                // A failed request or a non-int value is swallowed, which leaves that pass short.
                // The count check below then rejects the attempt.
                firstPassValues.Add((int)values[j][1]);
              }
              Wait(25);
            } catch(Exception) {
            }
            try {
              object[][] values = snmp.GetBulk(oidList.ToArray(), true);
              for(int j = 0; j < values.Length; j++) {
                secondPassValues.Add((int)values[j][1]);
              }
              oidList.Clear();
              Wait(25);
            } catch(Exception) {
            }
          }
        }
        // Values are accepted only when both passes read every coefficient and agree exactly;
        // otherwise the next of up to three attempts starts from scratch.
        if(firstPassValues.SequenceEqual(secondPassValues) && firstPassValues.Count == coeffList.Count) {
          for(int i = 0; i < coeffList.Count; ++i) {
            coeffList[i].DeviceValue = firstPassValues[i];
          }
          snmpSema.Release();
          return true;
        }
      }
      snmpSema.Release();
      return false;
    }
    #endregion

    #region STORE THE VALUES
    public void StoreTheValues(string macAddress, byte column, byte presetNumber) {
      // The size is 5 × 256 = 1280 bytes; only these bytes are copied into blocks, so any data
      // past them is not sent.
      int totalBytesToStore = BLOCKS * 256;

      List<byte> bytesList = GetBytesInList();

      //Filling the rest of the COEFFICIENT String as 0xff
      if(bytesList.Count < totalBytesToStore) {
        int count = totalBytesToStore - bytesList.Count;
        for(int i = 0; i < count; ++i) {
          bytesList.Add(0xff);
        }
      }
      // This is a busy wait of about 1 second before the first block. The stopwatch measures
      // elapsed time.
      System.Diagnostics.Stopwatch timerValue = System.Diagnostics.Stopwatch.StartNew(); //creat a timer gap for the eeprom to complete the request

      //Wait 1 second
      for(; timerValue.ElapsedMilliseconds < 1000;)
        ;

      //Good whether we are opnening a new Preset or writing to an existing one.
      for(int i = 0; i < BLOCKS; ++i) {
        // For i = 2, endRange is 767 and startRange is 512; startRange is passed to SendBlock as
        // the byte offset of the block.
        int endRange = (i + 1) * 256 - 1;
        int startRange = endRange - 255;

        byte[] blockToStore = new byte[256];

        bytesList.CopyTo(startRange, blockToStore, 0, 256);


        List<byte> sentMessage = SendBlock(macAddress, column, presetNumber, startRange, blockToStore);

        // This formats the sent bytes as comma-separated two-digit hex; the trailing comma is
        // trimmed at the end of the loop.
        var BytesInMessage = new StringBuilder();
        foreach(var b in sentMessage) {
          BytesInMessage.Append(b.ToString("X2")).Append(",");
        }
        BytesInMessage.Length -= 1;
      }
    }
    #endregion

    #region GIVE THE VALUES
    /// <summary>
    /// This builds the same five padded blocks as StoreTheValues but returns them without sending.
    /// </summary>
    public List<byte[]> GiveTheValues() {
      List<byte[]> blocksOfBytes = new List<byte[]>();
      int totalBytesToStore = BLOCKS * 256;

      List<byte> bytesList = GetBytesInList();

      //Filling the rest of the COEFFICIENT String as 0xff
      if(bytesList.Count < totalBytesToStore) {
        int count = totalBytesToStore - bytesList.Count;
        for(int i = 0; i < count; ++i) {
          bytesList.Add(0xff);
        }
      }

      //Good whether we are opnening a new Preset or writing to an existing one.
      for(int i = 0; i < BLOCKS; ++i) {
        int endRange = (i + 1) * 256 - 1;
        int startRange = endRange - 255;

        byte[] blockToStore = new byte[256];

        bytesList.CopyTo(startRange, blockToStore, 0, 256);

        blocksOfBytes.Add(blockToStore);
      }
      return blocksOfBytes;
    }
    #endregion

    #region PRIVATE METHODS
    private void ClearSector(string macAddress, byte column, int presetNumber) {
      // The column goes into byte 3 and the sector code for the preset into byte 5 of this
      // command.
      byte[] cmdData = { Globals.StartPacket, 0x00, 0x01, 0x00, 0x02, 0x00, Globals.EndPacket };

      cmdData[3] = column;
      cmdData[5] = sectors[presetNumber];

      com.SendCommand(macAddress, cmdData, true); //Clear sector
    }
    private List<byte> SendBlock(string macAddress, byte column, byte presetNumber, int blockNumber, byte[] block) {
      byte highByte = Convert.ToByte(blockNumber >> 16);
      // Only the middle and low bytes go into the header. Offset 512 gives 0x02 and 0x00.
      byte midByte = Convert.ToByte(blockNumber >> 8);
      byte lowByte = Convert.ToByte(blockNumber & 0xff);

      // Preset numbers from 32 up are shifted by one, so preset 32 is sent as 33.
      if(presetNumber >= 32) {
        ++presetNumber;
      }
      // The full message is this 8-byte header, the 256 data bytes and the end byte, 265 bytes in
      // all.
      byte[] cmdData = { Globals.StartPacket, 0x00, 0x2A, 0x57, 0xB6, 0x00, 0x00, 0x00 };
      cmdData[1] = column;
      cmdData[5] = presetNumber; // serial port commands for preset 32 and greater start at 33
      cmdData[6] = midByte;
      cmdData[7] = lowByte;

      var send = new List<byte>();
      send.AddRange(cmdData);
      send.AddRange(block);
      send.Add(Globals.EndPacket);

      com.SendCommand(macAddress, send.ToArray(), true);
      // Each block is followed by a pause of about 300 ms before the next one is sent.
      Wait(300);

      return send;
    }

    private List<byte> GetBytesInList() {
      var listOfBytes = new List<byte>();
      foreach(Coeff coefficient in coeffList) {
        // BitConverter uses the machine's byte order. On little-endian hardware a value of 1
        // becomes 01 00 00 00.
        listOfBytes.AddRange(BitConverter.GetBytes(coefficient.DeviceValue));
      }
      return listOfBytes;
    }
    private void Wait(int timeToWait) {
      waitEvent.WaitOne(timeToWait, false);
    }
    #endregion
  }
  /// <summary>
  /// Holds one read-write coefficient from the XML map along with its value last read from the
  /// device.
  /// </summary>
  public sealed class Coeff {
    public int DeviceID;
    public string DevicePath;
    public string Name;
    public int Offset;
    public string OID;
    public int DeviceValue;
    public int StoredValue;
  }
}

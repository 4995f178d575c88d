using System;
using System.IO;
using System.Linq;
using System.Threading;
using IconyxCommunication;
using SnmpLibrary;
using Xunit;

/// <summary>
/// The device simulator with one Iconyx column, and an IconyxCom opened on the stand-in adapter as
/// the comms controller builds it: the three CalriLix managers and adapter 0. Where the machine
/// gives a serial port (socat, and the pty shim of stubs/ preloaded so Mono opens a pty), the
/// column also sits on an RS-485 line: a pty pair whose other end is RS485Port.
/// </summary>
public sealed class ColumnFixture : IDisposable
{
    public const string Mac = "001BDE00A041";
    public const string IP = "127.0.0.41";
    private readonly DeviceSimulator.Simulator simulator;
    private readonly DeviceSimulator.SerialLine line;
    public readonly IconyxCom Com;
    public readonly string RS485Port;

    public ColumnFixture()
    {
        simulator = new DeviceSimulator.Simulator(new[] { Mac + " " + IP + " RH DALROTO 48kHz Iconyx IC16-R v4.10 1 2 3" });
        line = DeviceSimulator.SerialLine.Open();
        if (line != null)
        {
            simulator.SerialPath = line.Bus;
            RS485Port = line.Host;
        }
        // Another test run on this machine may hold the simulator's ports for a while: wait for them.
        for (DateTime giveUp = DateTime.Now.AddMinutes(3); ; Thread.Sleep(500))
        {
            try { simulator.Start(); break; }
            catch (System.Net.Sockets.SocketException) { if (DateTime.Now > giveUp) throw; }
        }
        Com = new IconyxCom(new CalriLix.PASSBridge.Manager(), new CalriLix.PACNDisco.Manager(), new CalriLix.PAPoller2.Manager(), 0, false);
    }

    public void Dispose()
    {
        simulator.Stop();
        if (line != null)
            line.Dispose();
    }
}

public class IconyxComTests : IClassFixture<ColumnFixture>
{
    private const string Mac = ColumnFixture.Mac;
    private readonly IconyxCom com;
    private readonly string rs485Port;

    public IconyxComTests(ColumnFixture fixture)
    {
        com = fixture.Com;
        rs485Port = fixture.RS485Port;
    }

    private static byte[] Pattern(int length, int seed)
    {
        return Enumerable.Range(0, length).Select(i => (byte)(i * 7 + seed)).ToArray();
    }

    [Fact]
    public void OpensOnTheStandInAdapterAndFindsTheColumn()
    {
        int[] found = com.FoundHardware();
        Assert.Single(found);
        Assert.True(com.SetHardwareID(found[0]));
        Assert.True(com.ColumnExists());
        Assert.Equal(IconyxCom.icType.icNormal, com.CheckMicroControllerOnline(Mac, 0));
        Assert.Equal(IconyxCom.icType.offline, com.CheckMicroControllerOnline("001BDE00FFFF", 0));
    }

    [Fact]
    public void VolumeAndMuteShowInTheHardwareStatus()
    {
        com.SendVolume(Mac, 0, -10, false);
        byte[] status = com.FetchHardwareStatus(Mac, 0);
        Assert.True(status.Length >= 37);
        Assert.Equal(180, status[3]);
        int muted = status[4] & 1;

        com.ToggleMute(Mac, 0);

        Assert.Equal(1 - muted, com.FetchHardwareStatus(Mac, 0)[4] & 1);
    }

    [Fact]
    public void HardwareDataWrittenIsReadBack()
    {
        byte[] data = Pattern(128, 3);
        com.WriteHardwareData(Mac, 0, data);

        byte[] read;
        Assert.True(com.ReadHardwareData(Mac, 0, false, out read));
        Assert.Equal(data, read);
    }

    /// <summary>Slot 32 is the live data, so stored presets from 32 on sit one slot higher; write and read must agree.</summary>
    [Fact]
    public void PresetSlotsFrom32AreWrittenWhereTheyAreRead()
    {
        byte[] block = Pattern(256, 11);
        com.WriteDSPDataBlock(Mac, 0, 35, 2, block);
        byte[] read;
        Assert.True(com.ReadDSPPresetData(Mac, 0, 35, 2, out read, false));
        Assert.Equal(block, read);

        byte[] data = Pattern(128, 5);
        com.WriteHardwareData(Mac, 0, 25, data);   // also writes the copy for preset 35
        Assert.True(com.ReadHardwareData(Mac, 0, 35, false, out read, false));
        Assert.Equal(data, read);
    }

    [Fact]
    public void DspPresetReadFromTheCoefficientMapIsStoredOnTheColumn()
    {
        // Iconyx_v4.xml maps offset n to this prefix + (n+1).
        const string prefix = "1.3.6.1.4.1.2680.1.4.2.30.50.3.40.18.1.2.1.2.";
        Snmp snmp = new Snmp { Agent = ColumnFixture.IP, Timeout = 250, Retries = 3 };
        Assert.True(snmp.SetInteger(prefix + "1", 1234, false));
        Assert.True(snmp.SetInteger(prefix + "70", -7, false));
        Semaphore sema = new Semaphore(1, 1);
        // The map is read from the program's folder; under the test host that is the host's, so
        // the copy the build put beside the tests is placed there for the test.
        string map = Path.Combine(System.Windows.Forms.Application.StartupPath, "Iconyx_v4.xml");
        bool placed = !File.Exists(map);
        if (placed)
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Iconyx_v4.xml"), map);
        try
        {
            Assert.True(com.ReadPresetDSPData(ColumnFixture.IP, ref sema, 4.0));
        }
        finally
        {
            if (placed)
                File.Delete(map);
        }
        com.WritePresetDSPData(Mac, 0, 3);

        Assert.True(com.CheckPresetDSPData(Mac, 0, 3));
        byte[] block;
        Assert.True(com.ReadDSPPresetData(Mac, 0, 3, 0, out block, false));
        Assert.Equal(1234, BitConverter.ToInt32(block, 0));
        Assert.True(com.ReadDSPPresetData(Mac, 0, 3, 1, out block, false));
        Assert.Equal(-7, BitConverter.ToInt32(block, 69 * 4 - 256));
    }

    /// <summary>The SerialPort-like members BeamWare's COM link uses reach the selected column.</summary>
    [Fact]
    public void SerialPortFacadeReachesTheSelectedColumn()
    {
        Assert.True(com.SetHardwareID(com.FoundHardware()[0]));
        com.ReadTimeout = 500;
        com.Open();
        Assert.True(com.IsOpen);

        byte[] online = { 0xAA, 0x00, 0x02, 0x1C, 0xCC };
        com.Write(online, 0, online.Length);
        Assert.Equal(0xAA, com.ReadByte());
        Assert.Equal(0x00, com.ReadByte());
        Assert.Equal(0x2E, com.ReadByte());
        com.RxFlush(Mac);
        Assert.Equal(-1, com.ReadByte());

        com.Close();
        Assert.False(com.IsOpen);
    }

    /// <summary>
    /// On RS-485 the column byte is three device-id bytes, so replies are 2 bytes longer: the online
    /// check and the hardware read without a preset must still find the column.
    /// </summary>
    [Fact]
    public void OverRS485TheColumnIsOnlineAndItsHardwareDataIsRead()
    {
        if (rs485Port == null)
        {
            Console.WriteLine("No serial port on this machine (socat and the pty shim are needed): RS-485 test not run");
            return;
        }
        byte[] data = Pattern(128, 9);
        com.ComPort = rs485Port;
        com.SwitchEthernetToRS485NoSave(Mac, 0);
        try
        {
            Assert.Equal(IconyxCom.icType.icNormal, com.CheckMicroControllerOnline(Mac, 0));
            com.WriteHardwareData(Mac, 0, data);
            byte[] read;
            Assert.True(com.ReadHardwareData(Mac, 0, false, out read));
            Assert.Equal(data, read);
        }
        finally
        {
            com.SwitchRS485ToEthernetNoSave(Mac, 0);
            com.Close();
        }
    }
}

/*
 * Runs SNMP set-then-get round trips against one simulated amplifier agent, which a class fixture
 * starts once for all tests and stops on dispose. Each test builds its own Snmp with a 250 ms
 * timeout and 3 retries, and checks integer, string, IP address and MAC values, a bulk set and
 * get, GetNext, and failures.
 */
using System;
using System.Threading;
using SnmpLibrary;
using Xunit;

/// <summary>Starts the device simulator with one amplifier whose SNMP agent answers on 127.0.0.31.</summary>
public sealed class AgentFixture : IDisposable
{
    public const string Agent = "127.0.0.31";
    private readonly DeviceSimulator.Simulator simulator;

    public AgentFixture()
    {
        simulator = new DeviceSimulator.Simulator(new[] { "0060F3000031 " + Agent + " RH DALROTO 48kHz PF1-200R v1.40" });
        // Another test run on this machine may hold the simulator's ports for a while: wait for them.
        for (DateTime giveUp = DateTime.Now.AddMinutes(3); ; Thread.Sleep(500))
        {
            // Retries every 500 ms while a SocketException reports the ports busy; after three
            // minutes the exception is rethrown and the fixture fails.
            try { simulator.Start(); break; }
            catch (System.Net.Sockets.SocketException) { if (DateTime.Now > giveUp) throw; }
        }
    }

    public void Dispose()
    {
        simulator.Stop();
    }
}

/// <summary>Snmp as Preset and the comms controller use it: community "private", set then get.</summary>
public class SnmpTests : IClassFixture<AgentFixture>
{
    private const string SysDescr = "1.3.6.1.2.1.1.1.0";
    private const string SysName = "1.3.6.1.2.1.1.5.0";
    private const string StartupIP = "1.3.6.1.4.1.2680.1.1.9.2.1.0";
    private const string PcMac = "1.3.6.1.4.1.2680.1.1.10.1.7.0";
    private const string DspVariable = "1.3.6.1.4.1.2680.1.4.2.58.37.7.22.61.3.2.1.2.";

    private static Snmp NewSnmp(string agent = AgentFixture.Agent)
    {
        return new Snmp { Agent = agent, Timeout = 250, Retries = 3 };
    }

    [Fact]
    public void IntegerSetIsReadBack()
    {
        Snmp snmp = NewSnmp();
        Assert.True(snmp.SetInteger(DspVariable + "7", -123456, false));
        Assert.Equal(-123456, snmp.GetInteger(DspVariable + "7", false));
    }

    [Fact]
    public void StringSetIsReadBack()
    {
        Snmp snmp = NewSnmp();
        Assert.True(snmp.SetString(SysName, "Hall A", false));
        Assert.Equal("Hall A", snmp.GetString(SysName, false));
    }

    [Fact]
    public void IPAddressSetIsReadBack()
    {
        Snmp snmp = NewSnmp();
        Assert.True(snmp.SetIPAddress(StartupIP, "10.20.30.40", false));
        Assert.Equal("10.20.30.40", snmp.GetIPAddress(StartupIP, false));
    }

    [Fact]
    public void MacAddressSetIsReadBack()
    {
        Snmp snmp = NewSnmp();
        Assert.True(snmp.SetMacAddress(PcMac, "00:0e:DD:12:34:5F", false));
        // Set with lower-case hex, the MAC reads back in capitals, so the comparison must use the
        // upper-case form.
        Assert.Equal("00:0E:DD:12:34:5F", snmp.GetMacAddress(PcMac, false));
    }

    [Fact]
    public void BulkSetThenOneMultiOidGetGivesEachValueInRequestOrder()
    {
        Snmp snmp = NewSnmp();
        // The byte[] given for the IP-address object comes back from GetBulk as a dotted string,
        // as the last assertion checks.
        Assert.True(snmp.SetBulk(new[] {
            new object[] { DspVariable + "1", 11 },
            new object[] { DspVariable + "2", -22 },
            new object[] { StartupIP, new byte[] { 192, 168, 1, 9 } } }, false));

        // The OIDs are asked in a different order from the one they were set in, with SysDescr
        // among them, to show that each row is an {oid, value} pair in request order.
        object[][] values = snmp.GetBulk(new[] { DspVariable + "2", SysDescr, DspVariable + "1", StartupIP }, false);

        Assert.Equal(4, values.Length);
        Assert.Equal(new object[] { DspVariable + "2", -22 }, values[0]);
        Assert.Equal(SysDescr, values[1][0]);
        Assert.StartsWith("RH DALROTO", (string)values[1][1]);
        Assert.Equal(new object[] { DspVariable + "1", 11 }, values[2]);
        Assert.Equal(new object[] { StartupIP, "192.168.1.9" }, values[3]);
    }

    [Fact]
    public void GetNextGivesTheFollowingObject()
    {
        // Asking for the object without its .0 instance gives the next object in OID order,
        // sysDescr.0.
        object[] next = NewSnmp().GetNext("1.3.6.1.2.1.1.1", false);
        Assert.Equal(SysDescr, next[0]);
        Assert.StartsWith("RH DALROTO", (string)next[1]);
    }

    [Fact]
    public void NoAgentOrABadMacFails()
    {
        Snmp snmp = NewSnmp("127.0.0.254");
        snmp.Timeout = 100;
        snmp.Retries = 1;
        Assert.ThrowsAny<Exception>(() => snmp.GetInteger(DspVariable + "1", false));
        Assert.False(snmp.SetInteger(DspVariable + "1", 5, false));
        Assert.Null(snmp.GetNext("1.3.6.1.2.1.1.1", false));
        // Five bytes, or a byte that is not hex, make SetMacAddress return false even with the
        // agent running.
        Assert.False(NewSnmp().SetMacAddress(PcMac, "00:0E:DD:12:34", false));
        Assert.False(NewSnmp().SetMacAddress(PcMac, "00:0E:DD:12:34:XY", false));
    }
}

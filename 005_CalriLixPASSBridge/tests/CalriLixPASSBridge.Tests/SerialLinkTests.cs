/*
 * Starts the device simulator with one column, opens a serial link to it through the first adapter
 * of a PASSBridge Manager, and checks four things: the link's settings read back, a frame sent
 * brings a queued reply, rx_flush empties the queue, and send returns 0 once the link is disposed.
 * Stopping the simulator in finally frees its ports even when an assertion fails.
 */
using System;
using System.Threading;
using CalriLix.PASSBridge;
using Xunit;

/// <summary>A serial link to one simulated Iconyx column, opened the way IconyxCom's PassBridge opens it.</summary>
public class SerialLinkTests
{
    [Fact]
    public void LinkCarriesAFrameToTheDeviceAndQueuesItsReply()
    {
        DeviceSimulator.Simulator simulator = new DeviceSimulator.Simulator(new[] { "001BDE00A051 127.0.0.51 RH DALROTO 48kHz Iconyx IC16-R v4.10 1 2 3" });
        // Another test run on this machine may hold the simulator's ports for a while: wait for them.
        for (DateTime giveUp = DateTime.Now.AddMinutes(3); ; Thread.Sleep(500))
        {
            try { simulator.Start(); break; }
            catch (System.Net.Sockets.SocketException) { if (DateTime.Now > giveUp) throw; }
        }
        try
        {
            Manager manager = new Manager();
            StringVector adapters = manager.adapters;
            Serial serial = manager.adapter_get(adapters.at(0)).Create("001BDE00A051");
            serial.baud_rate = 57600;
            serial.tx_buf_size = 65536;
            Assert.Equal(57600, serial.baud_rate);
            Assert.Equal(65536, serial.tx_buf_size);

            byte[] online = { 0xAA, 0x00, 0x02, 0x1C, 0xCC };   // "column 0 online?"
            Assert.Equal(online.Length, serial.send(online));
            // Waits at most about one second (100 polls of 10 ms) for 6 bytes; all queued bytes
            // are then read, but only the first four are checked.
            for (int i = 0; i < 100 && serial.rx_depth < 6; i++)
                Thread.Sleep(10);
            byte[] reply = serial.receive(serial.rx_depth);
            Assert.Equal(new byte[] { 0xAA, 0x00, 0x2E, 0x00 }, new[] { reply[0], reply[1], reply[2], reply[3] });

            serial.send(online);
            for (int i = 0; i < 100 && serial.rx_depth == 0; i++)
                Thread.Sleep(10);
            serial.rx_flush();
            Assert.Equal(0, serial.rx_depth);
            Assert.Empty(serial.receive(1));

            serial.Dispose();
            Assert.Equal(0, serial.send(online));
        }
        finally
        {
            simulator.Stop();
        }
    }
}

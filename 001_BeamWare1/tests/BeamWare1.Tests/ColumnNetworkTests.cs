/*
 * Writes to and reads from one simulated Iconyx column through the program's communication class
 * and checks what the simulated device received. One SimulatedColumn fixture starts the simulator
 * once and serves every test of ColumnNetworkTests, so tests clear the device state they assert on
 * before acting. Each test builds a column model with one steered beam, runs a write, detection or
 * test-tone call with a fresh BackgroundWorker, and compares the device's stored record and FIR
 * data with the steering it set.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using BeamWare2.Communication;
using BeamWare2.Objects;
using BwBase;
using IconyxCommunication;
using Xunit;

namespace BeamWare1.Tests
{
    /// <summary>One simulated Iconyx column, reached through IconyxCom on the stand-in adapter as RCData builds it.</summary>
    public sealed class SimulatedColumn : IDisposable
    {
        /// <summary>
        /// Names both the simulated device and the unit the communication object addresses.
        /// </summary>
        public const string Mac = "001BDE004242";
        public readonly DeviceSimulator.Simulator Simulator;
        public readonly RHCommunicationCOM Com;

        public SimulatedColumn()
        {
            HostFolder.Prepare();
            Simulator = new DeviceSimulator.Simulator(new[] { Mac + " 127.0.0.42 RH DALROTO 48kHz Iconyx IC8-R v4.10 1 2 3" });
            // The simulator's discovery endpoint is one fixed port, so a simulator of another test
            // run is waited out.
            for (int tries = 0; ; tries++)
            {
                try
                {
                    Simulator.Start();
                    break;
                }
                catch (System.Net.Sockets.SocketException)
                {
                    // Stopped before retrying so a partly started simulator does not hold on to
                    // its endpoints.
                    Simulator.Stop();
                    if (tries == 240) throw;
                    System.Threading.Thread.Sleep(500);
                }
            }
            Com = new RHCommunicationCOM(new IconyxCom(new CalriLix.PASSBridge.Manager(), new CalriLix.PACNDisco.Manager(), new CalriLix.PAPoller2.Manager(), 0, false));
            // Selects the simulated unit as the one the writes and reads go to.
            Com.icMAC = Mac;
        }

        public DeviceSimulator.IconyxColumn Column
        {
            // The first column of the simulated device, whose memory the assertions inspect.
            get { return Simulator.Device(Mac).Columns[0]; }
        }

        public void Dispose()
        {
            // Stopping frees the fixed discovery port for the next test run.
            Simulator.Stop();
        }
    }

    /// <summary>
    /// The fixture is shared by every test here, so state left by one test is still on the device
    /// for the next.
    /// </summary>
    public class ColumnNetworkTests : IClassFixture<SimulatedColumn>
    {
        private readonly SimulatedColumn sim;

        public ColumnNetworkTests(SimulatedColumn fixture)
        {
            sim = fixture;
        }

        private static BackgroundWorker Worker()
        {
            // A fresh worker per call; progress and cancellation are enabled so the communication
            // code can use both.
            return new BackgroundWorker { WorkerReportsProgress = true, WorkerSupportsCancellation = true };
        }

        /// <summary>An IC8 column, HardwareID 0, slot 1, with one beam steered by degrees.</summary>
        private static RHColumn Column(float degrees)
        {
            // Starts from the default setup of a new IC8 array and changes only the first beam's
            // angle.
            SBProperties scene = new RHArray(new RHProject(), RHArrayType.IC8).BeamWare1Properties;
            scene.setValue("Szene.LineArrays[0].LobeParameter.Lobes[0].Degrees", degrees);
            return ColumnRecordTests.Column(scene, RHArrayType.IC8, 0, 1);
        }

        [Fact]
        public void WritesSteeringToTheColumnAndReadsItBack()
        {
            RHColumn column = Column(15);
            DoWorkEventArgs e = new DoWorkEventArgs(new object[] { new List<RHColumn> { column }, true, false, true });
            sim.Com.WriteData(Worker(), e);

            Assert.Contains("successfully written", (string)e.Result);
            Assert.NotNull(column.OnlineData);
            // The working memory's record (read command 04 20) holds the steering.
            RHColumnData stored = new RHColumnData(sim.Column.HardwareData[0x20].Take(256).ToArray());
            Assert.Equal(RHArrayType.IC8, stored.ArrayType);
            // The last argument compares to one decimal place, since the angle goes through
            // encoding.
            Assert.Equal(15f, stored.lobes[0].Degrees, 1);
            Assert.Equal(15f, column.OnlineData.lobes[0].Degrees, 1);
            // The FIR of the eight sources went to the working memory: one tap per 3 bytes, 501 taps a source.
            Assert.Contains(sim.Column.Fir, b => b != 0);
        }

        [Fact]
        public void WritesSteeringToTheUnitNamedForTheWriteAndReadsItBackThere()
        {
            RHColumn column = Column(20);
            // Earlier tests wrote to the same device, so the record and FIR are cleared to prove
            // this write put them there.
            sim.Column.HardwareData.Remove(0x20);
            Array.Clear(sim.Column.Fir, 0, sim.Column.Fir.Length);
            // Another unit is the selected one; the write names the simulated column's.
            RHCommunicationCOM other = new RHCommunicationCOM(sim.Com.icCom) { icMAC = "001BDE004343" };
            DoWorkEventArgs e = new DoWorkEventArgs(new object[] { column, true, SimulatedColumn.Mac, true });
            other.WriteColumn(Worker(), e);

            Assert.True((bool)e.Result);
            RHColumnData stored = new RHColumnData(sim.Column.HardwareData[0x20].Take(256).ToArray());
            Assert.Equal(20f, stored.lobes[0].Degrees, 1);
            Assert.Contains(sim.Column.Fir, b => b != 0);
        }

        [Fact]
        public void WritesSteeringToAPresetAndReadsItBack()
        {
            RHColumn column = Column(-10);
            // Preset 3 here is the record index checked below.
            DoWorkEventArgs e = new DoWorkEventArgs(new object[] { (byte)3, new List<RHColumn> { column }, true, true });
            sim.Com.WritePreset(Worker(), e);

            Assert.Contains("successfully written", (string)e.Result);
            RHColumnData stored = new RHColumnData(sim.Column.HardwareData[3].Take(256).ToArray());
            Assert.Equal(-10f, stored.lobes[0].Degrees, 1);
            // Passes only if some FIR preset key divided by 256 gives 3, that is a key in 768 to
            // 1023.
            Assert.Contains(sim.Column.FirPresets.Keys, k => k / 256 == 3);
        }

        [Fact]
        public void DetectsTheColumnWithItsRecord()
        {
            IconyxCom icon = sim.Com.icCom;
            icon.WriteHardwareData(SimulatedColumn.Mac, 0, Column(5).OfflineData.Encode(false));
            DoWorkEventArgs e = new DoWorkEventArgs(null);
            sim.Com.DetectColumns(Worker(), e);

            List<RHColumnData> found = (List<RHColumnData>)e.Result;
            Assert.Single(found);
            Assert.Equal(0x4242, found[0].HardwareID);
            Assert.True(found[0].IsCompatible);
            Assert.Equal(RHArrayType.IC8, found[0].ArrayType);
            Assert.Equal(5f, found[0].lobes[0].Degrees, 1);
        }

        [Fact]
        public void TestToneIsSentToTheColumn()
        {
            RHColumnData column = new RHColumnData { HardwareID = 0 };
            // Cleared so values from an earlier test cannot satisfy the checks.
            sim.Column.Tone.Clear();
            Assert.True(sim.Com.StartTestTone(column, 1000, -20));
            // Frequency code 174.763 per Hz at 1 kHz, and the mixers switched on.
            Assert.Contains(sim.Column.Tone.Values, v => v.SequenceEqual(new byte[] { 0x02, 0xAA, 0xAB }));
            Assert.Contains(sim.Column.Tone.Values, v => v.SequenceEqual(new byte[] { 0x80, 0x00, 0x00 }));
            Assert.True(sim.Com.StopTestTone(column));
            // After stopping, the value that switched the mixers on must no longer be stored.
            Assert.DoesNotContain(sim.Column.Tone.Values, v => v.SequenceEqual(new byte[] { 0x80, 0x00, 0x00 }));
        }
    }
}

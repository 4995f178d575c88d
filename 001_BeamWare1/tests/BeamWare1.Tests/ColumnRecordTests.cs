/*
 * Builds a scene property set with one or more beams, wraps it in a column the way a write to
 * hardware would, and checks that the column's records decode back to the same beams and settings.
 * Scene and Column are the shared builders; DesignerTests also calls Scene. Further tests check
 * that a flipped bit fails the record's CRC-32, and that the FIR per source peaks just under full
 * scale and shifts its peak across sources when the beam is steered. The static constructor runs
 * HostFolder.Prepare before any test, so data files the program reads are in place.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using BeamWare1;
using BeamWare2.Communication;
using BeamWare2.Objects;
using BwBase;
using Xunit;

namespace BeamWare1.Tests
{
    /// <summary>A scene as DALROTO hands it over, turned into the column records and back; the FIR of a column.</summary>
    public class ColumnRecordTests
    {
        static ColumnRecordTests() { HostFolder.Prepare(); }

        /// <summary>
        /// Beam i gets centre 4 + 6i, angle 12.5 − 20i, level −3i and focus (12, 1.5). Beam 1 is
        /// therefore centre 10, −7.5°, −3, high-pass index 4; beam 0 keeps high-pass index −1.
        /// </summary>
        internal static SBProperties Scene(int lobes)
        {
            RHArray array = new RHArray(new RHProject(), RHArrayType.IC16);
            SBProperties scene = array.BeamWare1Properties;
            scene.setValue("Szene.LineArrays[0].LobeParameter.LobeCount", lobes);
            for (int i = 0; i < lobes; i++)
            {
                string l = "Szene.LineArrays[0].LobeParameter.Lobes[" + i + "].";
                scene.setValue(l + "SelectedCenter", 4 + 6 * i);
                scene.setValue(l + "Degrees", 12.5f - 20 * i);
                scene.setValue(l + "LobeSize", 20);
                scene.setValue(l + "RelativeLevel", -3f * i);
                scene.setValue(l + "HighPassFrequencyIndex", i == 0 ? -1 : 4);
                scene.setValue(l + "FocalPoint.X", 12f);
                scene.setValue(l + "FocalPoint.Y", 1.5f);
            }
            return scene;
        }

        /// <summary>A column of an array showing the scene, built as DALROTO builds it for a write.</summary>
        internal static RHColumn Column(SBProperties scene, RHArrayType type = RHArrayType.IC16, int hardwareID = 0, int position = 2)
        {
            // A fresh project and array of the requested type take the scene, so the column's
            // records come only from the scene and the type. The default position 2 is what the
            // round-trip test expects back.
            RHArray array = new RHArray(new RHProject(), type);
            array.BeamWare1Properties = scene;
            RHColumn column = new RHColumn(new RHProject());
            column.Array = array;
            column.HardwareID = hardwareID;
            column.PosInArray = position;
            return column;
        }

        [Fact]
        public void SceneToColumnRecordsAndBack()
        {
            RHColumn column = Column(Scene(2));
            // The full column record is expected to be 256 bytes; Encode(false) in the corruption
            // test yields the record LoadFromHardwareData checks.
            byte[] record = column.OfflineData.Encode(true);
            Assert.Equal(256, record.Length);

            // The record is cloned before decoding, so the decoder works on its own copy of the
            // bytes.
            RHColumnData back = new RHColumnData((byte[])record.Clone());
            Assert.Equal(RHArrayType.IC16, back.ArrayType);
            Assert.Equal(2, back.PosInArray);
            Assert.Equal(2, back.lobes.Count);
            Assert.Equal(10, back.lobes[1].BeamCenter);
            Assert.Equal(-7.5f, back.lobes[1].Degrees, 1);
            Assert.Equal(-3f, back.lobes[1].RelativeLevel);
            Assert.Equal(4, back.lobes[1].HighPassFrequencyIndex);
            Assert.Equal(-1, back.lobes[0].HighPassFrequencyIndex);

            // The array-level extra record is 256 bytes with true and 128 with false, as the next
            // test checks.
            byte[] extra = column.Array.EncodeExtra(true);
            Assert.Equal(256, extra.Length);
            RHArray restored = new RHArray(new RHProject(), RHArrayType.IC16);
            restored.UpdateFromHardwareExtraData(extra);
            // The scene sets no audience area, so this checks a value the restored array's
            // properties hold after the extra data is applied.
            Assert.Equal(20f, restored.BeamWare1Properties.getValue("Szene.AudienceArea[0].P2.X", 0f));
        }

        [Fact]
        public void ACommentWithAccentsStaysInsideTheExtraRecord()
        {
            SBProperties scene = Scene(1);
            scene.setValue("Szene.ProjectComment", "Scène côté jardin, balcon près de la régie: été 24");
            scene.setValue("Szene.LineArrays[0].Position.Y", 3.5f);
            byte[] extra = Column(scene).Array.EncodeExtra(false);

            Assert.Equal(128, extra.Length);
            // The last four bytes of the 128-byte extra record are the checksum over the first
            // 124.
            Assert.Equal(RHColumnData.getChecksum(extra, 0, 124), extra.Skip(124).ToArray());
            RHArray restored = new RHArray(new RHProject(), RHArrayType.IC16);
            restored.UpdateFromHardwareExtraData(extra);
            Assert.Equal(3.5f, restored.BeamWare1Properties.getValue("Szene.LineArrays[0].Position.Y", 0f));
            Assert.StartsWith("Scène côté jardin", restored.BeamWare1Properties.getValue("Szene.ProjectComment", ""));
        }

        [Fact]
        public void CorruptedRecordFailsTheChecksum()
        {
            byte[] record = Column(Scene(1)).OfflineData.Encode(false);
            // Flipping one bit inside the record is enough for LoadFromHardwareData to reject it.
            record[40] ^= 0x01;
            Assert.False(new RHColumnData().LoadFromHardwareData(record));
        }

        [Fact]
        public void ChecksumIsCrc32BigEndian()
        {
            byte[] data = System.Text.Encoding.ASCII.GetBytes("123456789");
            // "123456789" is the standard CRC-32 check input; its check value 0xCBF43926 must come
            // out most significant byte first.
            Assert.Equal(new byte[] { 0xCB, 0xF4, 0x39, 0x26 }, RHColumnData.getChecksum(data, 0, data.Length));
        }

        [Fact]
        public void FirForAColumnPeaksBelowFullScaleAndFollowsTheSteering()
        {
            List<RHColumnDataLobe> lobes = new List<RHColumnDataLobe>();
            RHColumnDataLobe lobe = new RHColumnDataLobe(8);
            lobe.LobeSize = 0;
            lobes.Add(lobe);
            // With one unsteered beam of size 0 the result has 16 rows of 501 taps, and the peak
            // must stay between 0.95 and 0.995, below full scale.
            float[,] straight = RHCommunicationBase.getImpResponse(lobes, 1, null);
            Assert.Equal(16, straight.GetLength(0));
            Assert.Equal(501, straight.GetLength(1));
            Assert.InRange(Peak(straight), 0.95, 0.995);
            Assert.Equal(PeakTap(straight, 0), PeakTap(straight, 15));

            lobe.Degrees = 30;
            // Steering to 30° must move the peak tap more than 20 taps later on row 15 and more
            // than 20 earlier on row 0, measured from row 8.
            float[,] steered = RHCommunicationBase.getImpResponse(lobes, 1, null);
            // Sources above the centre are delayed when the beam is steered down.
            Assert.True(PeakTap(steered, 15) > PeakTap(steered, 8) + 20);
            Assert.True(PeakTap(steered, 0) < PeakTap(steered, 8) - 20);
        }

        /// <summary>
        /// Largest absolute value over every tap of every row.
        /// </summary>
        private static double Peak(float[,] fir)
        {
            double max = 0;
            foreach (float v in fir) max = Math.Max(max, Math.Abs(v));
            return max;
        }

        /// <summary>
        /// Index of the largest absolute tap in one row; on a tie the earlier tap wins, because the
        /// comparison is strict.
        /// </summary>
        private static int PeakTap(float[,] fir, int row)
        {
            int best = 0;
            for (int t = 1; t < fir.GetLength(1); t++)
                if (Math.Abs(fir[row, t]) > Math.Abs(fir[row, best])) best = t;
            return best;
        }
    }
}

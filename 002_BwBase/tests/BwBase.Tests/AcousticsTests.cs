/*
 * Checks three acoustics routines against values that follow from their math: the high-pass
 * transfer function, the summing of box pressures in cArray2D, and the impulse response built from
 * filter delays.
 */
using System;
using System.Collections.Generic;
using BwBase.Acoustics;
using BwBase.BeamWare1;
using BwBase.BeamWare2.Communication;
using Xunit;

namespace BwBase.Tests
{
    public class AcousticsTests
    {
        [Fact]
        public void HighPassIsAFourthOrderButterworth()
        {
            double[] level, phase;
            // 31 points; a fourth-order Butterworth is -3.01 dB at its corner and falls 24 dB per
            // octave, so at 50 Hz 10·log10((1/256)/(1+1/256)) ≈ -24.1 dB; its phase at the corner
            // is 4 × 45° = 180°.
            Acoustics.Acoustics.CalculateTransferFunction(100f, out level, out phase);
            Assert.Equal(31, level.Length);
            Assert.Equal(-3.01, level[7], 1);      // 100 Hz
            Assert.Equal(-24.1, level[4], 1);      // 50 Hz, one octave below
            Assert.Equal(0, level[17], 1);         // 1 kHz
            Assert.Equal(180, Math.Abs(phase[7]), 0);
        }

        [Fact]
        public void TwoBoxesInPhaseAddSixDecibels()
        {
            // All-zero tables of 21 frequencies × 72 angles.
            int type = cArray2D.AddBoxType(new float[21, 72], new float[21, 72]);
            float[] level = new float[21];
            cArray2D one = new cArray2D(20, 101325, 50);
            one.AddBox(type, level, new float[21], new float[21], 0, 0, 180);
            cArray2D two = new cArray2D(20, 101325, 50);
            two.AddBox(type, level, new float[21], new float[21], 0, 0, 180);
            two.AddBox(type, level, new float[21], new float[21], 0, 0, 180);
            float[] p1 = one.CalcPressureAt(4, 0);
            float[] p2 = two.CalcPressureAt(4, 0);
            // 20·log10(1/4) ≈ -12.04 dB.
            Assert.InRange(p1[10], -12.1f, -12.0f);  // 1/r at 4 m, a little air absorption
            // Two equal in-phase pressures double the amplitude: 20·log10(2) ≈ 6.02 dB.
            Assert.Equal(p1[10] + 6.02, p2[10], 1);
        }

        /// <summary>
        /// Left at its defaults: beam centre 0, 0 degrees, relative level 0.
        /// </summary>
        private class Lobe : IRHColumnDataLobe
        {
            public int BeamCenter { get; set; }
            public float Degrees { get; set; }
            public float RelativeLevel { get; set; }
        }

        [Fact]
        public void ImpulseResponseIsTheFilterDelay()
        {
            Point3D[] sources = { new Point3D(0, 0, 0), new Point3D(0, 0, 0.1) };
            FilterDataContainer filter = new FilterDataContainer(new float[] { 0.005f, 0.005f }, new float[2, 31], new float[2, 31]);
            float[,] ir = RHFilterDLLHelper.getImpResponse(new List<IRHColumnDataLobe> { new Lobe() }, 2, sources,
                new List<FilterDataContainer> { filter }, 0, -6);
            // 240 samples for a 0.005 s delay is a 48 kHz rate; both sources share the same delay.
            Assert.Equal(0.5, ir[0, 240], 2);
            Assert.Equal(0.5, ir[1, 240], 2);
            Assert.Equal(0, ir[0, 100], 2);
        }
    }
}

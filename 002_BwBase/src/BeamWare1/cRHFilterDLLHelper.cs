/*
 * Forwards three frequency-response calls to RHFilter.RHFilterFunctions. getImpResponse then
 * builds one 501-sample impulse response per center. For each center and lobe it derives a delay
 * from the signed distance to the lobe's center, the lobe angle and the per-source filter delay.
 * It derives linear gains from the filter levels in dB. It passes both to GetFRValues, converts
 * the result with FR2IR, and sums the responses of all lobes into that center's row.
 */
using System;
using System.Runtime.InteropServices;
using BwBase.Acoustics;
using BwBase.BeamWare2.Communication;

namespace BwBase.BeamWare1
{
    /// <summary>
    /// Holds per-lobe filter data. Delay and the rows of Level are indexed by source index, and
    /// Level has at least 31 columns.
    /// </summary>
    public class FilterDataContainer
    {
        public float[] Delay;
        public float[,] Phase;
        public float[,] Level;

        public FilterDataContainer(float[] delay, float[,] phase, float[,] level)
        {
            Delay = delay;
            Phase = phase;
            Level = level;
        }
    }

    public class RHFilterDLLHelper
    {
        // RHFilter.dll is the managed stand-in under stubs/RHFilter, called with the native signatures.
        public static Int32 GetFRSamplesNumber(Int32 nSamples)
        {
            return global::RHFilter.RHFilterFunctions.GetFRSamplesNumber(nSamples);
        }

        public static unsafe Int32 GetFRValues(Int32 nValues, float fDelay, float* fFr, float* fMag,
                                               float* fFreqValues, float* fMagValues, float* fPhase)
        {
            return global::RHFilter.RHFilterFunctions.GetFRValues(nValues, fDelay, fFr, fMag, fFreqValues, fMagValues, fPhase);
        }

        public static unsafe Int32 FR2IR(Int32 nSamples, float* fMag, float* fPhas, float* fIR)
        {
            return global::RHFilter.RHFilterFunctions.FR2IR(nSamples, fMag, fPhas, fIR);
        }

        public static unsafe float[,] getImpResponse(System.Collections.Generic.List<IRHColumnDataLobe> lobes,
                                                     int numberOfCenters, Point3D[] sourcePositions,
                                                     System.Collections.Generic.List<FilterDataContainer> filterdata,
                                                     int arrayTypeBW1index, double addLevel)
        {
            // When there are more sources than centers, each center is the midpoint of sources 2i
            // and 2i+1. sourcePositions then needs at least twice numberOfCenters entries.
            int nrOfAdvSpeakers = sourcePositions.Length;

            int nSamples = GetFRSamplesNumber(501);

            float[] fFreqValues = new float[31];

            float fDelay = 0;
            double c = 340.0;

            Point3D[] lobeCenterPos = new Point3D[lobes.Count];
            for (int n = 0; n < lobes.Count; n++)
                lobeCenterPos[n] = null;

            // This splits the level among lobes so their sum does not grow: 2 lobes give about
            // -6.02 dB and 4 give about -12.04 dB. With no lobes it is infinite but unused,
            // because the lobe loop does not run.
            double addLevelAttenuation = -20 * Math.Log10(lobes.Count);

            float[,] outputs = new float[numberOfCenters, 501];

            for (int i = 0; i < numberOfCenters; i++)
            {
                for (int j = 0; j < 501; j++)
                {
                    outputs[i, j] = 0f;
                }
            }

            for (int centerIndex = 0; centerIndex < numberOfCenters; centerIndex++)
            {
                // advindex also selects the filter data row. In pair mode it is the first source
                // of the pair.
                int advindex = centerIndex;
                Point3D myCenterPos = sourcePositions[centerIndex];

                // center is mitte von 2 boxen wenn es mehr AS gibt als boxen
                if (nrOfAdvSpeakers > numberOfCenters)
                {
                    advindex = 2 * centerIndex;
                    Point3D partCenterSpeaker1 = sourcePositions[advindex];
                    Point3D partCenterSpeaker2 = sourcePositions[advindex + 1];

                    myCenterPos = new Point3D(0.5 * (partCenterSpeaker1.X + partCenterSpeaker2.X),
                                              0.5 * (partCenterSpeaker1.Y + partCenterSpeaker2.Y),
                                              0.5 * (partCenterSpeaker1.Z + partCenterSpeaker2.Z));
                }

                for (int lobeIndex = 0; lobeIndex < lobes.Count; lobeIndex++)
                {
                    // A lobe's center depends only on the lobe, so it is computed once and reused
                    // for every later center.
                    if (lobeCenterPos[lobeIndex] == null)
                    {
                        // same here if more AS than boxes
                        if (nrOfAdvSpeakers > numberOfCenters)
                        {
                            Point3D firstPart = sourcePositions[2 * lobes[lobeIndex].BeamCenter];
                            Point3D secondPart = sourcePositions[2 * lobes[lobeIndex].BeamCenter + 1];

                            lobeCenterPos[lobeIndex] = new Point3D(0.5 * (firstPart.X + secondPart.X),
                                                                0.5 * (firstPart.Y + secondPart.Y),
                                                                0.5 * (firstPart.Z + secondPart.Z));
                        }
                        else
                        {
                            lobeCenterPos[lobeIndex] = sourcePositions[lobes[lobeIndex].BeamCenter];
                        }
                    }

                    // The sign is negative for centers indexed below the lobe's BeamCenter and
                    // zero at the center itself. For example, center 0 and BeamCenter 3 at
                    // distance 0.3 give -0.3.
                    double distMyToLobe = Point3D.GetDistance(lobeCenterPos[lobeIndex], myCenterPos)
                                          * Math.Sign(centerIndex - lobes[lobeIndex].BeamCenter);

                    // A signed distance of 0.3 at 30 degrees gives a steer of 0.15.
                    double steer = distMyToLobe * Math.Sin(lobes[lobeIndex].Degrees*Math.PI/180);


                    // calc Delay
                    double time = steer / c + filterdata[lobeIndex].Delay[advindex];
                    // With c in metres per second, 0.15 / 340 is about 0.000441 s, so fDelay is
                    // about 0.441 ms when the filter delay is zero. The filter delay must be in
                    // the same unit as steer / c.
                    fDelay = (float) (1000*time);

                    //calculate Levels: signal division + relative Level

                    for (int f = 0; f < 31; f++)
                    {
                        // dB is converted to linear gain: a total of -6 gives 10^(-0.3), about
                        // 0.501.
                        fFreqValues[f] = (float) Math.Pow(10,
                                                          (filterdata[lobeIndex].Level[advindex, f] + addLevelAttenuation
                                                           + addLevel + lobes[lobeIndex].RelativeLevel)/20);
                    }

                    float[] fFreqOut = new float[nSamples];
                    float[] fMag = new float[nSamples];
                    float[] fPhas = new float[nSamples];
                    float[] fIR = new float[501];

                    // fixed pins the arrays so the pointers stay valid during the calls. The count
                    // 31 is passed with Acoustics.FilterFrequency and fFreqValues.
                    fixed (float* pFreqValues = &fFreqValues[0], pFreq = &Acoustics.Acoustics.FilterFrequency[0],
                           pFreqOut = &fFreqOut[0], pMagOut = &fMag[0], pPhas = &fPhas[0], pIR = &fIR[0])
                    {
                        GetFRValues(31, fDelay, pFreq, pFreqValues, pFreqOut, pMagOut, pPhas);

                        FR2IR(501, pMagOut, pPhas, pIR);

                        // Each lobe's response is added into this center's row, so every row ends
                        // as the sum over all lobes.
                        for (int m = 0; m < 501; m++)
                            outputs[centerIndex, m] += fIR[m];
                    }
                }
            }
            return outputs;
        }
    }
}

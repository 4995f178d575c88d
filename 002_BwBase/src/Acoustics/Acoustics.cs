using System;
using S3.Math;
using S3.SignalProc;

namespace BwBase.Acoustics
{
    public static class Acoustics
    {
        internal const float PI_double = 6.2831855f;
        internal const float PI_half = 1.5707964f;
        internal const double PI_inv = 1 / Math.PI;
        internal const double PI180 = Math.PI / 180.0;
        internal const double PI180_inv = 57.29578f;
        /// <summary>
        /// Gets a value weighted with Acoustics.AWeight(frequencyIndex), if aweighted is true, otherwise unweightedValue is returned without change
        /// </summary>
        /// <param name="unweightedValue">Value to be weighted</param>
        /// <param name="frequencyIndex">Index from 0 to 20 with AWeight table except when data taken from the cIR_DataExtract.GetObjectiveMeasures() method with line 1 or 2, then the first 6 Values are expanded with additional low values</param>
        /// <param name="aweighted">if false, unweighted value is returned</param>
        /// <returns>weighted value in dB</returns>
        public static double GetWeighted(double unweightedValue, int frequencyIndex, bool aweighted)
        {
            if (aweighted) return unweightedValue + AWeight[frequencyIndex];
            else return unweightedValue;
        }
        /// <summary>
        /// The center frequencies of the third-octave bands
        /// </summary>
        public static double[] FilterFrequencyDouble
        {
            get
            {
                if (filterFrequencyDouble == null)
                {
                    filterFrequencyDouble = new double[FilterFrequency.Length];
                    for (int i = 0; i < FilterFrequency.Length; i++) filterFrequencyDouble[i] = FilterFrequency[i];
                }
                return filterFrequencyDouble;
            }
        }

        /// <summary>
        /// [-180, 180]
        /// </summary>
        /// <param name="psi">degree value of any angle</param>
        /// <returns>normal value in [-180, 180]</returns>
        internal static float NormalPhaseDeg(float psi)
        {
            float remDouble = psi / 360;

            return 360 * (float)(remDouble - Math.Floor(remDouble + 0.5f));
        }

        /// <summary>
        /// Calculates the airabsorption coefficient
        /// Source: http://de.wikipedia.org/wiki/Dämpfung_%28Schall%29#Absorption_in_der_Luft
        /// </summary>
        /// <param name="dDist">distance of wave propagation in m</param>
        /// <param name="dTemp">Temperature in °C</param>
        /// <param name="dPress">Pressure in Pa</param>
        /// <param name="dHumid">Humidity</param>
        /// <param name="dFreq">Frequency in Hz</param>
        /// <returns>Attenuation in dB per distance</returns>
        internal static double ISOAirLoss(double dDist, double dTemp, double dPress, double dHumid, double dFreq)
        {
            //Normalising values
            double dPress_P0 = 101325; //for pressure in Pa
            double dTemp_Tkelv = 293.15; //for temperature in °K
            //change Temp-Unit
            dTemp = dTemp + 273.15;
            double fh = Math.Pow(10, -6.8346 * Math.Pow(273.16 / dTemp, 1.261) + 4.6151); //pressure in mmHG
            double C_h = dHumid * fh / (dPress / dPress_P0);
            double fr_N = dPress / dPress_P0 * (24 + 4.04 * Math.Pow(10, 4) * C_h * (0.02 + C_h) / (0.391 + C_h));
            double fr_O = dPress / dPress_P0 * Math.Pow(dTemp / dTemp_Tkelv, -0.5) * (9 + 280 * C_h * Math.Exp(-4.17 * (Math.Pow(dTemp / dTemp_Tkelv, -0.33333333) - 1)));

            double a_N_dB_ps = 0.01275 * Math.Exp(-2239.1 / dTemp) * Math.Pow(fr_N + dFreq * dFreq / fr_N, -1);
            double a_O_dB_ps = 0.1068 * Math.Exp(-3352 / dTemp) * Math.Pow(fr_O + dFreq * dFreq / fr_O, -1);
            double a_common_dB_ps = 8.686 * dFreq * dFreq * (1.84 * Math.Pow(10, -11) * Math.Pow(dPress / dPress_P0, -1) * Math.Pow(dTemp / dTemp_Tkelv, 0.5)
            + Math.Pow(dTemp / dTemp_Tkelv, -2.5) * (a_O_dB_ps + a_N_dB_ps));

            return dDist * a_common_dB_ps;
        }

        /// <summary>
        /// Prepares an array with the air attenuation at the frequencies of the the third-octave bands in dB
        /// </summary>
        /// <param name="dTemp">Temperature in °C</param>
        /// <param name="dPress">Pressure in Pa</param>
        /// <param name="dHumid">Humidity</param>
        /// <returns>Array of length of DThirdFrequencies with attenuation in dB</returns>
        internal static float[] ISOAirLossPrepare(double dTemp, double dPress, double dHumid)
        {
            float[] ret = new float[DThirdFrequency.Length];
            for (int i = 0; i < DThirdFrequency.Length; i++)
                ret[i] = (float)ISOAirLoss(1, dTemp, dPress, dHumid, Acoustics.DThirdFrequency[i]);
            return ret;
        }
        /// <summary>
        /// This method calculates the transfer function at the frequencies of the third-octaves (FilterFrequency, FilterFrequencyDouble) and returns the levels in dB and the phases in degrees
        /// </summary>
        /// <param name="highPassFrequency">Cut-off frequency of the highpass filter</param>
        /// <param name="level">The transfer function vector of the third-octaves given as level, the modul of the transfer function, in dB</param>
        /// <param name="phase">The transfer function vector of the third-octaves given as phase in degree, the angle of the transfer function</param>
        public static void CalculateTransferFunction(float highPassFrequency, out double[] level, out double[] phase)
        {
            level = new double[FilterFrequencyDouble.Length];
            phase = new double[FilterFrequencyDouble.Length];
            //use a Butterworth highpass of order 4
            IIRFilter Filter = new IIRFilter(FilterDesign.Butterworth, FilterForm.ZPK, 4, 1, 0, FilterPass.Highpass, (double)highPassFrequency);
            Complex[] filterResult = null;
            Filter.GetFrequencyResponse(FilterFrequencyDouble, ref filterResult);
            for (int i = 0; i < FilterFrequencyDouble.Length; i++)
            {
                level[i] = filterResult[i].LevelDB;
                phase[i] = filterResult[i].Phase * PI180_inv;//Umrechnung von rad in deg
            }
        }
        /// <summary>
        /// Array of the center frequencies of the third-octave bands
        /// </summary>
        public static float[] FilterFrequency = new float[] { 19.84251f, 25, 31.49803f, 39.68503f, 50, 62.99606f, 79.37006f, 100, 125.9921f, 158.7401f, 200, 251.9843f, 317.4803f, 400.0001f, 503.9685f, 634.9606f, 800.0002f, 1007.937f, 1269.921f, 1600, 2015.874f, 2539.842f, 3200.001f, 4031.748f, 5079.685f, 6400.001f, 8063.497f, 10159.37f, 12800, 16126.99f, 20318.74f };
        internal static float[] AWeight = new float[] { -18.79892f, -15.73524f, -13.11982f, -10.87145f, -8.54747f, -6.56915f, -4.80184f, -3.17618f, -1.87296f, -.82247f, .00797f, .59961f, .98311f, 1.19831f, 1.26505f, 1.18825f, .95075f, .51746f, -.16364f, -1.17028f, -2.56892f };

        internal static float[] DThirdFrequency = new float[] { (float)(62.5 * Math.Pow(2, 2.0 / 3.0)),(float)(62.5 * 2),(float)(62.5 * Math.Pow(2, 4.0 / 3.0)),(float)(62.5 * Math.Pow(2, 5.0 / 3.0)),(float)(62.5 * 4),(float)(62.5 * Math.Pow(2, 7.0 / 3.0)),(float)(62.5 * Math.Pow(2, 8.0 / 3.0)),(float)(62.5 * 8),(float)(62.5 * Math.Pow(2, 10.0 / 3.0)),(float)(62.5 * Math.Pow(2, 11.0 / 3.0)),(float)(62.5 * 16),(float)(62.5 * Math.Pow(2, 13.0 / 3.0)),(float)(62.5 * Math.Pow(2, 14.0 / 3.0)),(float)(62.5 * 32),(float)(62.5 * Math.Pow(2, 16.0 / 3.0)),(float)(62.5 * Math.Pow(2, 17.0 / 3.0)),(float)(62.5 * 64),(float)(62.5 * Math.Pow(2, 19.0 / 3.0)),(float)(62.5 * Math.Pow(2, 20.0 / 3.0)),(float)(62.5 * 128),(float)(62.5 * Math.Pow(2, 22.0 / 3.0)) };
        internal static double[] DThirdFrequencyDouble = new double[] { 62.5 * Math.Pow(2, 2.0 / 3.0),62.5 * 2,62.5 * Math.Pow(2, 4.0 / 3.0),62.5 * Math.Pow(2, 5.0 / 3.0),62.5 * 4,62.5 * Math.Pow(2, 7.0 / 3.0),62.5 * Math.Pow(2, 8.0 / 3.0),62.5 * 8,62.5 * Math.Pow(2, 10.0 / 3.0),62.5 * Math.Pow(2, 11.0 / 3.0),62.5 * 16,62.5 * Math.Pow(2, 13.0 / 3.0),62.5 * Math.Pow(2, 14.0 / 3.0),62.5 * 32,62.5 * Math.Pow(2, 16.0 / 3.0),62.5 * Math.Pow(2, 17.0 / 3.0),62.5 * 64,62.5 * Math.Pow(2, 19.0 / 3.0),62.5 * Math.Pow(2, 20.0 / 3.0),62.5 * 128,62.5 * Math.Pow(2, 22.0 / 3.0) };
        private static double[] filterFrequencyDouble = null;
    }
}

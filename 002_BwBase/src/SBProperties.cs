/*
 * Keeps named settings as strings in a key-sorted list. Typed setters format the numbers, and
 * typed getters parse them back or fall back to a default. The whole set round-trips through a
 * Base64 SOAP string or the current user's registry, and a CRC32 over a readable listing lets two
 * sets be compared. Static helpers convert a Bitmap to and from a Base64 PNG string.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using System.Runtime.Serialization.Formatters.Soap;
using Microsoft.Win32;

using System.IO;
using System.Drawing;
using System.Drawing.Imaging;

namespace BwBase
{
    /// <summary>
    /// kvp: key - value - pair 
    /// </summary>
    public class SBProperties
    {
        /// <summary>
        /// Keys are setting names, and every value stored through setValue is a string. Key sorting
        /// fixes the order used by saveToReadableString and therefore by Checksum.
        /// </summary>
        System.Collections.SortedList values;
        /// <summary>
        /// A fixed '.' decimal separator and no group separator keep double and float text
        /// independent of the current culture; for example, 1234.5 is stored as "1234.5".
        /// </summary>
        System.Globalization.NumberFormatInfo NFI;

        public SBProperties()
        {
            values = new System.Collections.SortedList();
            NFI = new System.Globalization.NumberFormatInfo();
            NFI.NumberDecimalSeparator = ".";
            NFI.NumberGroupSeparator = "";
        }

        public void setValue(string name, double wert)
        {
            // SortedList.Add throws on an existing key, so the old entry is removed first; Remove
            // does nothing when the name is absent.
            values.Remove(name);
            values.Add(name, wert.ToString(NFI));
        }

        public void setValue(string name, string wert)
        {
            values.Remove(name);
            values.Add(name, wert);
        }

        public void setValue(string name, float wert)
        {
            values.Remove(name);
            values.Add(name, wert.ToString(NFI));
        }

        /// <summary>
        /// int and long are formatted here, and parsed in getValue, with the current culture rather
        /// than NFI.
        /// </summary>
        public void setValue(string name, int wert)
        {
            values.Remove(name);
            values.Add(name, wert.ToString());
        }

        public void setValue(string name, long wert)
        {
            values.Remove(name);
            values.Add(name, wert.ToString());
        }

        /// <summary>
        /// The default's type picks the overload: getValue(name, 0.0) parses as double and
        /// getValue(name, 0) as int. A missing name makes values[name] null, so ToString throws and
        /// the default is returned. Unparsable text does the same; for example, "1.5" read through
        /// the int overload gives the default.
        /// </summary>
        public double getValue(string name, double defaultValue)
        {
            try
            {
                return Double.Parse(values[name].ToString(), NFI);
            }
            catch
            {
                return defaultValue;
            }
        }

        public float getValue(string name, float defaultValue)
        {
            try
            {
                return float.Parse(values[name].ToString(), NFI);
            }
            catch
            {
                return defaultValue;
            }
        }

        /// <summary>
        /// Falls back only when the name is missing, since any stored value already converts to
        /// text.
        /// </summary>
        public string getValue(string name, string defaultValue)
        {
            try
            {
                return values[name].ToString();
            }
            catch
            {
                return defaultValue;
            }
        }

        public int getValue(string name, int defaultValue)
        {
            try
            {
                return int.Parse(values[name].ToString());
            }
            catch
            {
                return defaultValue;
            }
        }

        public long getValue(string name, long defaultValue)
        {
            try
            {
                return long.Parse(values[name].ToString());
            }
            catch
            {
                return defaultValue;
            }
        }

        /// <summary>
        /// encodes all values to an xmlstring
        /// </summary>
        /// <returns>a string containing base64encoded xml representation of the values of this SBProperties object</returns>
        public string saveToString()
        {
            //erstelle den memory stream, in den wird die xml nachricht zwischengelagert
            System.IO.MemoryStream ms = new System.IO.MemoryStream();

            //erstelle den Serilizer
            SoapFormatter sf = new SoapFormatter();
            // Serialises the SortedList itself, which is the type loadFromString tries first.
            sf.Serialize(ms, values); //fülle den memory stream

            byte[] result = ms.ToArray(); //hole die Werte aus dem memory stream
            ms.Close();

            return Convert.ToBase64String(result);
        }

        /// <summary>
        /// loads the values of this SBProperties object from a string i.e. made by a call to "saveToString"
        /// </summary>
        /// <param name="data"></param>
        public void loadFromString(string data)
        {
            byte[] b = Convert.FromBase64String(data);

            System.IO.MemoryStream st = new System.IO.MemoryStream(b);
            // Cleared first: if both deserialisation attempts throw, the set is left empty and the
            // exception propagates.
            values.Clear();
            SoapFormatter fs = new SoapFormatter();
            try
            {
                values = (System.Collections.SortedList)fs.Deserialize(st);
            }
            catch (Exception)
            {
                // Fallback for data holding a Hashtable: the stream is rewound and each entry is
                // copied in, with the indexer adding or replacing each key.
                st.Position = 0;
                System.Collections.Hashtable ht = (System.Collections.Hashtable)fs.Deserialize(st);
                foreach (object o in ht.Keys)
                {
                    values[o] = ht[o];
                }
            }
            st.Close();
        }

        /// <summary>
        /// saves all values of this SBProperties object to the registry
        /// </summary>
        /// <param name="registryKey"></param>
        public void saveToRegistry(string registryKey)
        {
            // CreateSubKey opens the key or creates it. Every entry is written as a string value,
            // and other values already under the key stay.
            RegistryKey rk = Registry.CurrentUser.CreateSubKey(registryKey);
            if (rk != null)
            {
                System.Collections.IDictionaryEnumerator iterator = values.GetEnumerator();
                while (iterator.MoveNext())
                {
                    rk.SetValue(iterator.Key.ToString(), iterator.Value.ToString());
                }
                rk.Close();
            }
        }

        /// <summary>
        /// loads the values of this SBProperties object form the registry
        /// </summary>
        /// <param name="registryKey"></param>
        public void loadFromRegistry(string registryKey)
        {
            RegistryKey rk = Registry.CurrentUser.OpenSubKey(registryKey);
            if (rk != null)
            {
                string[] valuesNames = rk.GetValueNames();
                for (int i = 0; i < valuesNames.Length; i++)
                {
                    // Each registry value is turned into text and set by name, so entries absent
                    // from the registry keep their current values.
                    setValue(valuesNames[i], rk.GetValue(valuesNames[i]).ToString());
                }
                rk.Close();
            }
        }

        private string saveToReadableString()
        {
            System.Text.StringBuilder buffer = new System.Text.StringBuilder();
            System.Collections.IDictionaryEnumerator iterator = values.GetEnumerator();
            while (iterator.MoveNext())
            {
                // Keys ending in ".BeamWare1Properties" hold a nested saveToString result. It is
                // decoded into a child set whose entries are listed between the BW1 START and BW1
                // ENDE markers, one level deep.
                if (iterator.Key.ToString().EndsWith(".BeamWare1Properties"))
                {
                    buffer.Append("BW1 START" + Environment.NewLine);
                    SBProperties childProps = new SBProperties();
                    childProps.loadFromString(iterator.Value.ToString());

                    System.Collections.IDictionaryEnumerator childIterator = childProps.values.GetEnumerator();
                    while (childIterator.MoveNext())
                    {
                        buffer.Append(string.Format("[{0}] => [{1}]" + Environment.NewLine, childIterator.Key, childIterator.Value));
                    }
                    buffer.Append("BW1 ENDE" + Environment.NewLine);
                }
                else
                {
                    // One line per entry as [key] => [value], in sorted key order.
                    buffer.Append(string.Format("[{0}] => [{1}]" + Environment.NewLine, iterator.Key, iterator.Value));
                }
            }
            return buffer.ToString();
        }

        /// <summary>
        /// returns the CRC32 Checksum of the set's value - the sorting of the vales within the set is ignored
        /// </summary>
        public uint Checksum
        {

            get
            {
                CRC32 crc32Check = new CRC32();
                // Hashes the ASCII bytes of the readable listing, in which any non-ASCII character
                // becomes '?', and reads the first four hash bytes as a uint in the platform's
                // byte order.
                byte[] buffer = crc32Check.ComputeHash(new System.Text.ASCIIEncoding().GetBytes(saveToReadableString()));
                crc32Check.Clear();
                return BitConverter.ToUInt32(buffer, 0);

            }

        }

        public bool ValueEquals(SBProperties prop)
        {
            // Compares only the two 32-bit checksums, not the entries themselves.
            return (this.Checksum == prop.Checksum);
        }

        public static string Bitmap2String(Bitmap bitmap)
        {
            MemoryStream ms = new MemoryStream();
            // Encodes as PNG, so the text carries the pixels but not the bitmap's earlier file
            // format.
            bitmap.Save(ms, ImageFormat.Png);
            byte[] result = ms.ToArray(); //hole die Werte aus dem memory stream
            ms.Close();

            return Convert.ToBase64String(result);
        }

        public static Bitmap String2Bitmap(string encodedBitmap)
        {
            byte[] b = Convert.FromBase64String(encodedBitmap);

            System.IO.MemoryStream st = new System.IO.MemoryStream(b);
            Bitmap loaded = new Bitmap(st);
            // A Bitmap made from a stream needs that stream to stay open, so a copy is returned
            // and the loaded image and stream are then released.
            Bitmap bitmap = new Bitmap(loaded);
            loaded.Dispose();
            st.Close();
            return bitmap;
        }
    }
}

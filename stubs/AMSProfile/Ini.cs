// Stand-in for AMS.Profile.Ini: an INI file read and written through the ini-parser package.
// Section and entry names are compared without regard to case; every SetValue is saved at once.
using System;
using System.IO;
using IniParser;
using IniParser.Model;

namespace AMS.Profile
{
    public class Ini
    {
        private readonly string name;
        private readonly FileIniDataParser parser = new FileIniDataParser();

        public Ini(string fileName)
        {
            name = fileName;
            parser.Parser.Configuration.CaseInsensitive = true;
        }

        public string Name { get { return name; } }

        private IniData Read()
        {
            return File.Exists(name) ? parser.ReadFile(name) : new IniDataCaseInsensitive();
        }

        /// <summary>
        /// Throws when the file has no name, or when write access is asked for and the file is read-only.
        /// </summary>
        public void Test(bool lookForWriteAccess)
        {
            if (string.IsNullOrEmpty(name))
                throw new InvalidOperationException("The INI file has no name.");
            if (lookForWriteAccess && File.Exists(name) && (File.GetAttributes(name) & FileAttributes.ReadOnly) != 0)
                throw new InvalidOperationException("The INI file " + name + " is read-only.");
        }

        public string GetValue(string section, string entry, string defaultValue)
        {
            IniData data = Read();
            if (!data.Sections.ContainsSection(section) || !data[section].ContainsKey(entry))
                return defaultValue;
            return data[section][entry];
        }

        public double GetValue(string section, string entry, double defaultValue)
        {
            double d;
            return double.TryParse(GetValue(section, entry, (string)null), out d) ? d : defaultValue;
        }

        public void SetValue(string section, string entry, object value)
        {
            IniData data = Read();
            if (!data.Sections.ContainsSection(section)) data.Sections.AddSection(section);
            data[section][entry] = value == null ? "" : value.ToString();
            parser.WriteFile(name, data);
        }

        public string[] GetSectionNames()
        {
            IniData data = Read();
            string[] names = new string[data.Sections.Count];
            int i = 0;
            foreach (SectionData s in data.Sections) names[i++] = s.SectionName;
            return names;
        }

        public bool HasSection(string section)
        {
            return Read().Sections.ContainsSection(section);
        }

        public void RemoveSection(string section)
        {
            IniData data = Read();
            if (data.Sections.RemoveSection(section)) parser.WriteFile(name, data);
        }
    }
}

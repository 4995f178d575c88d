// Stand-in for AMS.Profile.Ini: an INI file read and written through the ini-parser package.
// Section and entry names are compared without regard to case. Every Ini on a file shares one copy
// of it in memory, read again when the file changes on disk. A change is saved at once, unless it
// follows the last save closely: such changes are saved together 0.1 s after the last of them, and
// when the program ends.
using System;
using System.Collections.Generic;
using System.IO;
using System.Threading;
using IniParser;
using IniParser.Model;

namespace AMS.Profile
{
    public class Ini
    {
        private readonly string name;
        private static readonly FileIniDataParser parser = new FileIniDataParser();
        private static readonly Dictionary<string, Copy> copies = new Dictionary<string, Copy>();
        // A file that cannot be saved later (no caller is there to be told) keeps its changes in memory.
        private static readonly Timer saver = new Timer(delegate { try { Save(); } catch (IOException) { } catch (UnauthorizedAccessException) { } });
        private static DateTime saved;

        /// <summary>A file's contents, and the time and length it had on disk when they were read or saved.</summary>
        private sealed class Copy
        {
            public IniData Data;
            public string Stamp;
            public bool Changed;
        }

        static Ini()
        {
            parser.Parser.Configuration.CaseInsensitive = true;
            AppDomain.CurrentDomain.ProcessExit += delegate { Save(); };
        }

        public Ini(string fileName)
        {
            name = fileName;
        }

        public string Name { get { return name; } }

        /// <summary>The file's copy in memory; a file written on disk by others since it was read or saved is read again.</summary>
        private IniData Read()
        {
            string path = Path.GetFullPath(name);
            FileInfo file = new FileInfo(path);
            Copy copy;
            if (!copies.TryGetValue(path, out copy) || copy.Stamp != Stamp(file))
            {
                copy = new Copy { Data = file.Exists ? parser.ReadFile(path) : new IniDataCaseInsensitive(), Stamp = Stamp(file) };
                copies[path] = copy;
            }
            return copy.Data;
        }

        private static string Stamp(FileInfo file)
        {
            return file.Exists ? file.LastWriteTimeUtc.Ticks + " " + file.Length : "";
        }

        /// <summary>
        /// The first change after a pause is saved at once, so the file on disk has left the state it
        /// was read in; the changes that follow it closely are saved together.
        /// </summary>
        private void Write()
        {
            copies[Path.GetFullPath(name)].Changed = true;
            if ((DateTime.UtcNow - saved).TotalMilliseconds > 100)
                Save();
            else
                saver.Change(100, Timeout.Infinite);
        }

        /// <summary>Saves the changed files, unless one was written on disk by others since: that one is taken as it is.</summary>
        private static void Save()
        {
            lock (copies)
            {
                foreach (KeyValuePair<string, Copy> c in copies)
                {
                    FileInfo file = new FileInfo(c.Key);
                    if (!c.Value.Changed || c.Value.Stamp != Stamp(file))
                        continue;
                    parser.WriteFile(c.Key, c.Value.Data);
                    file.Refresh();
                    c.Value.Stamp = Stamp(file);
                    c.Value.Changed = false;
                }
                saved = DateTime.UtcNow;
            }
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
            lock (copies)
            {
                IniData data = Read();
                if (!data.Sections.ContainsSection(section) || !data[section].ContainsKey(entry))
                    return defaultValue;
                return data[section][entry];
            }
        }

        public double GetValue(string section, string entry, double defaultValue)
        {
            double d;
            return double.TryParse(GetValue(section, entry, (string)null), out d) ? d : defaultValue;
        }

        public void SetValue(string section, string entry, object value)
        {
            lock (copies)
            {
                IniData data = Read();
                if (!data.Sections.ContainsSection(section)) data.Sections.AddSection(section);
                data[section][entry] = value == null ? "" : value.ToString();
                Write();
            }
        }

        public string[] GetSectionNames()
        {
            lock (copies)
            {
                IniData data = Read();
                string[] names = new string[data.Sections.Count];
                int i = 0;
                foreach (SectionData s in data.Sections) names[i++] = s.SectionName;
                return names;
            }
        }

        public bool HasSection(string section)
        {
            lock (copies)
                return Read().Sections.ContainsSection(section);
        }

        public void RemoveSection(string section)
        {
            lock (copies)
                if (Read().Sections.RemoveSection(section)) Write();
        }
    }
}

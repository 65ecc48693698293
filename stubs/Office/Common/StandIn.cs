// Stand-in support shared by the Office, VSTO and Redemption stand-ins of this assembly: the table of
// running stand-in applications that GetObject(, "X.Application") answers from, the folder settings,
// and path handling for the backslash paths the callers build.
using System;
using System.Collections.Generic;
using System.IO;
using Microsoft.Win32;

namespace OfficeStandIn
{
    /// <summary>What GetObject(, ProgId) finds: the stand-in application that is running under that ProgId.</summary>
    public static class RunningObjects
    {
        private static readonly Dictionary<string, object> running = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        internal static void Register(string progId, object app)
        {
            lock (running) running[progId] = app;
        }

        internal static void Revoke(string progId, object app)
        {
            lock (running)
            {
                if (running.TryGetValue(progId, out var current) && ReferenceEquals(current, app)) running.Remove(progId);
            }
        }

        /// <summary>
        /// The running application for progId; like GetObject, error 429 when none runs. A PathName alone
        /// opens that file in the application its extension belongs to.
        /// </summary>
        public static object GetActive(string pathName, string progId)
        {
            if (string.IsNullOrEmpty(progId) && !string.IsNullOrEmpty(pathName))
            {
                return OpenFile(pathName);
            }
            lock (running)
            {
                if (progId != null && running.TryGetValue(progId, out var app)) return app;
            }
            throw StandIn.Error(429, "Cannot create ActiveX component.");
        }

        private static object OpenFile(string pathName)
        {
            switch (Path.GetExtension(StandIn.LocalPath(pathName)).ToLowerInvariant())
            {
                case ".doc": case ".docx": case ".dot": case ".dotx": case ".docm": case ".txt": case ".rtf":
                    return Running<Microsoft.Office.Interop.Word.Application>("Word.Application").Documents.Open(pathName);
                case ".xls": case ".xlsx": case ".xlt": case ".xltx": case ".xlsm":
                    return Running<Microsoft.Office.Interop.Excel.Application>("Excel.Application").Workbooks.Open(pathName);
                case ".ppt": case ".pptx": case ".pot": case ".potx":
                    return Running<Microsoft.Office.Interop.PowerPoint.Application>("PowerPoint.Application").Presentations.Open(pathName);
            }
            throw StandIn.Error(432, "File name or class name not found during Automation operation.");
        }

        private static T Running<T>(string progId) where T : class, new()
        {
            lock (running)
            {
                if (running.TryGetValue(progId, out var app)) return (T)app;
            }
            return new T();
        }
    }

    /// <summary>Gives a stand-in application its Application property (a member cannot bear its class's name).</summary>
    public abstract class HostApplication<T> where T : class
    {
        public T Application => this as T;
    }

    internal static class StandIn
    {
        /// <summary>An exception that VB's Err.Number reads as number.</summary>
        internal static Exception Error(int number, string message)
        {
            return new System.Runtime.InteropServices.COMException(message, unchecked((int)0x800A0000) | number);
        }

        /// <summary>The callers build paths with "\": on Unix they are turned into "/" paths.</summary>
        internal static string LocalPath(string path)
        {
            if (path == null) return null;
            if (Path.DirectorySeparatorChar == '/') path = path.Replace('\\', '/');
            return path;
        }

        /// <summary>path, with defaultExtension added when its file name has no extension.</summary>
        internal static string WithExtension(string path, string defaultExtension)
        {
            path = LocalPath(path);
            return Path.GetExtension(path) == "" ? path + defaultExtension : path;
        }

        internal static bool IsMissing(object value)
        {
            return value == null || value is System.Reflection.Missing || value == Type.Missing || value is DBNull;
        }

        internal static string Text(object value)
        {
            return IsMissing(value) ? null : Convert.ToString(value);
        }

        internal static bool Flag(object value, bool defaultValue)
        {
            if (IsMissing(value)) return defaultValue;
            if (value is bool b) return b;
            if (value is string s && bool.TryParse(s, out var parsed)) return parsed;
            try { return Convert.ToInt32(value) != 0; } catch (FormatException) { return defaultValue; }
        }

        /// <summary>
        /// A folder setting, kept where VB's GetSetting keeps the program's settings:
        /// HKCU\Software\VB and VBA Program Settings\cyrania14\Office, value name. When unset,
        /// the folder is ~/CyraNia/defaultName. The folder is created.
        /// </summary>
        internal static string Folder(string name, string defaultName)
        {
            string value = null;
            try
            {
                using (var key = Registry.CurrentUser.OpenSubKey(@"Software\VB and VBA Program Settings\cyrania14\Office"))
                {
                    value = key?.GetValue(name) as string;
                }
            }
            catch (Exception)
            {
                value = null;
            }
            if (string.IsNullOrEmpty(value))
            {
                value = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "CyraNia", defaultName);
            }
            value = LocalPath(value);
            Directory.CreateDirectory(value);
            return value;
        }
    }
}

/*
 * Reads and writes values in a Windows INI file by calling the kernel32 private-profile functions,
 * always against the path held in FileName. String, integer, boolean and double writes all go
 * through WriteString, so each value is stored as text. Reads use either a fixed 255-character
 * buffer or a 2048-byte unmanaged buffer that is freed in a finally block. Keys and sections can
 * be tested for existence or deleted.
 */
using System;
using System.Linq;
using System.Text;
using System.Runtime.InteropServices;
using System.Security;

namespace IOB_UT
{
    public class IniFile
    {
        /// <summary>
        /// Every call reads this public field at call time, so changing it redirects later reads
        /// and writes to another file. Under the Win32 rules, a name without a path is looked up in
        /// the Windows directory.
        /// </summary>
        public string FileName;
        [DllImport("kernel32", CharSet = CharSet.Auto, BestFitMapping = false)]
        private static extern long WritePrivateProfileString(string section, string key, string val, string filePath);
        [DllImport("kernel32")]
        private static extern bool WritePrivateProfileSection(string section, string value, string filePath);
        [DllImport("kernel32")]
        private static extern int GetPrivateProfileString(string section,
                 string key, string def, StringBuilder retVal,
            int size, string filePath);
        [DllImport("kernel32")]
        private static extern int GetPrivateProfileInt(string section, string key, int def, string filePath);
        [DllImport("kernel32")]
        private static extern int GetPrivateProfileSection(string section, IntPtr retVal, UInt32 size, string filePath);
        
        /// <summary>
        /// INIFile Constructor.
        /// </summary>
        public IniFile(string INIPath)
        {
            FileName = INIPath;
        }
        public void WriteString(string Section, string Key, string Value)
        { WritePrivateProfileString(Section, Key, Value, FileName); }

        public void WriteBoolean(string Section, string Key, bool Value)
        {
            // Booleans are stored as "1" or "0" so that ReadBoolean can read them back through
            // GetPrivateProfileInt.
            int nValue = Value == true ? 1 : 0;
            WriteString(Section, Key, Convert.ToString(nValue));
        }
        /// <summary>
        /// Write Data to the INI File
        /// </summary>
        /// <PARAM name="Section"></PARAM>
        /// Section name
        /// <PARAM name="Key"></PARAM>
        /// Key Name
        /// <PARAM name="Value"></PARAM>
        /// Value Name
        public void WriteInteger(string Section, string Key, int Value)
        {
            WriteString(Section, Key, Convert.ToString(Value));
        }
        public void WriteDouble(string Section, string Key, double Value)
        {
            // Invariant formatting writes 1.5 as "1.5" even under a culture that uses a decimal
            // comma.
            WriteString(Section, Key, Convert.ToString(Value, System.Globalization.NumberFormatInfo.InvariantInfo));
        }
        /// <summary>
        /// Read Data Value From the Ini File
        /// </summary>
        public string ReadString(string Section, string Key)
        {
            // Values longer than the 255-character buffer come back truncated.
            StringBuilder temp = new StringBuilder(255);
            GetPrivateProfileString(Section, Key, "", temp, 255, FileName);
            return temp.ToString();

        }
        public string ReadString(string Section, string Key, string DefaultVal)
        {
            string tempString = ReadString(Section, Key);
            // A key that is missing and a key that is present but empty both yield DefaultVal.
            if (tempString == "")
                tempString = DefaultVal;
            return tempString;
        }

        public int ReadInteger(string Section, string Key)
        {
            return GetPrivateProfileInt(Section, Key, 0, FileName);
        }

        public int ReadInteger(string Section, string Key, int DefaultVal)
        {
            return GetPrivateProfileInt(Section, Key, DefaultVal, FileName);
        }
        public bool ReadBoolean(string Section, string Key)
        {
            // Any nonzero integer counts as true, so "2" reads as true, while a missing key reads
            // as false.
            return ReadInteger(Section, Key, 0) != 0;
        }
        public bool ReadBoolean(string Section, string Key, bool DefaultVal)
        {
            int nValue = DefaultVal == true ? 1 : 0;
            return ReadInteger(Section, Key, nValue) != 0;
        }
        public string[] ReadSection(string Section)
        {
            StringBuilder returnString = new StringBuilder();
            // The API fills this buffer with "key=value" entries, each ending in a null character,
            // and the list ends with an extra null.
            IntPtr pReturnedRetVal = Marshal.AllocCoTaskMem(2048);
            try
            {
                int bytesReturned = GetPrivateProfileSection(Section, pReturnedRetVal, 2048, FileName);
                // Because DllImport defaults to ANSI, each byte is taken as one character.
                for (int i = 0; i < bytesReturned - 1; i++)
                {
                    returnString.Append((char)Marshal.ReadByte(pReturnedRetVal, i));
                }
            }
            finally
            {
                Marshal.FreeCoTaskMem(pReturnedRetVal);
            }
            // Splitting on null turns the buffer into separate "key=value" strings; an empty or
            // missing section gives an array holding one empty string.
            return returnString.ToString().Split((char)0);

        }

        public bool ValueExists(string Section, string Key)
        {
            StringBuilder temp = new StringBuilder(255);
            int i = GetPrivateProfileString(Section, Key, "", temp, 255, FileName);
            // The count excludes the terminator, so a key whose value is empty reports false.
            return i > 0;
        }

        /*Section을 지운다*/
        public void IniDeleteSection(string Section)
        {
            WritePrivateProfileSection(Section, null, FileName);
        }

        public bool IniSectionExists(string Section)
        {
            int count = 0;
            IntPtr pReturnedRetVal = Marshal.AllocCoTaskMem(2048);
            try
            {
                count = GetPrivateProfileSection(Section, pReturnedRetVal, 2048, FileName);
            }
            finally
            {
                Marshal.FreeCoTaskMem(pReturnedRetVal);
            }
            // A section with no entries copies nothing and so reports false, just like a missing
            // section.
            return count > 0;
        }

        /*Section 하의 Key를 지운다*/
        public void IniDeleteKey(string Section, string Key)
        {
            // Under the Win32 rules, passing a null value removes the key instead of writing an
            // empty one.
            WritePrivateProfileString(Section, Key, null, FileName);
        }
    }
}

/*
 * Holds a symbol entry as a dotted path plus a type name, optionally suffixed with array indices.
 * It splits that path into the instance name and instance path that the symbol factory uses.
 */
using System;
using TwinCAT.TypeSystem;

namespace TwinCAT.Mdp
{
    public class MdpSymbolInfo : ISymbolInfo
    {
        private string _path;
        private string _type;
        
        /// <summary>
        /// Delegates with null indices, so the name is used as the path unchanged.
        /// </summary>
        public MdpSymbolInfo(string name, string typeName) : this(name, null, typeName)
        { }

        /// <summary>
        /// Each index is appended to the instance path as "[n]"; the type name is taken unchanged.
        /// </summary>
        public MdpSymbolInfo(string name, int[] indices, string typeName)
        {
            _path = name;
            _type = typeName;
            if (indices != null)
            {
                for (int i = 0; i < indices.Length; i++)
                {
                    _path += string.Format("[{0}]", indices[i]);
                }
            }
        }


        public string TypeName
        {
            get { return _type; }
        }

        public string InstancePath
        {
            get { return _path; }
        }

        public string GetInstanceName()
        {
            return getInstanceName(_path);
        }

        public string GetInstancePath()
        {
            return getInstancePath(_path);
        }

        private string getInstanceName(string entryName)
        {
            // Splits at the last dot, so "Mod.Table[1]" gives "Table[1]". A path without a dot is
            // returned whole.
            int lastDot = entryName.LastIndexOf('.');
            string instanceName;
            if (lastDot >= 0)
            {
                instanceName = entryName.Substring(lastDot + 1, entryName.Length - (lastDot + 1));
            }
            else
            {
                instanceName = entryName;
            }
            return instanceName;
        }

        private string getInstancePath(string entryName)
        {
            string path;
            // Only one leading dot is removed, so ".Mod.X" becomes "Mod.X". The path must be
            // non-empty because its first character is read.
            if (entryName[0] == '.')
            {
                path = entryName.Substring(1);
            }
            else
            {
                path = entryName;
            }
            return path;
        }
    }
}

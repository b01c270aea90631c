/*
 * Holds version and build strings in a Hashtable that is built once, on first use of the type, and
 * reached through Instance; the constants give compile-time access to some of the same values.
 */
using System;
using System.Collections;

namespace DorbeNor.Version
{
    public class VersionInfo : Hashtable
    {
        /// <summary>
        /// Capacity 6 matches the six Add calls, and Hashtable.Add throws on a repeated key, so
        /// each key may appear only once.
        /// </summary>
        private VersionInfo() : base(6)
        {
            Add("ProductVersionNumber", "8.0.1.444");
            Add("AssemblyProductName", AssemblyProductName);
            Add("scm-date_created", "Thu Mar 10 16:10:00 2011 ");
            Add("AssemblyVersionNumber", "8.0.1.444");
            Add("scm-full_filespec", "Version.ini~47:ascii:38 ");
            Add("AssemblyCompanyName", AssemblyCompanyName);
        }

        public static VersionInfo Instance
        {
            get
            {
                return instance;
            }

        }
        public const System.String AssemblyProductName = "DorbeNor";
        public const System.String ProductVersionNumber = "8.0.1.444";
        public const System.String AssemblyVersionNumber = "8.0.1.444";
        public const System.String AssemblyCompanyName = "DorlaVex";

        /// <summary>
        /// The static initializer runs before Instance is first read, so the getter returns this
        /// already-filled table.
        /// </summary>
        private static readonly VersionInfo instance = new VersionInfo();
    }
}

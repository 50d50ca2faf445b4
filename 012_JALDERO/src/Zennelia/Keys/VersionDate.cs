/*
 * Stores a version string together with a numeric key for ordering, plus a date held as a
 * DateTime. ParseVersion builds the key for the Version setter and CompareVersion. The Date setter
 * accepts several date forms and falls back to a fixed date.
 */
using System;

namespace Zennelia.Keys
{
    class VersionDate
    {
        private System.UInt64 m_lVersion;
        private System.DateTime m_tDate;
        private String m_Version = "";
        private String m_Date = "";

        public VersionDate()
        {
            m_Version = "01/90";
            m_Date = "01.01.1980";

            m_lVersion = ParseVersion(m_Version);
            // The stored date is DateTime year 1 rather than the m_Date text set above, so Date
            // returns year 1.
            m_tDate = new System.DateTime(1, 1, 1);
        }
        /// <param name="version">Could be MM/YY or M.YYYY.M</param>
        public VersionDate(String version, String date)
        {
            Version = version;
            Date = date;
        }

        //Lesen des m_lVersion-Datenelements.


        public System.UInt64 ulVersion
        {
            get { return m_lVersion; }
        }

        //Festlegen des m_lVersion-Datenelements.
        public String Version
        {
            get { return m_Version; }
            set
            {
                m_Version = value;
                m_lVersion = ParseVersion(m_Version);
            }
        }


        //Lesen des tDate-Datenelements.

        public String Date
        {
            get
            {
                return m_tDate.ToString("dd.MM.yyyy");
            }
            //Festlegen des tDate-Datenelements.
            set
            {
                m_Date = value;
                try
                {
                    // Tries exact day.month.year first, then any form the current culture parses,
                    // then the fixed fallback date.
                    m_tDate = DateTime.ParseExact(value, "dd.MM.yyyy", null);
                }
                catch
                {
                    try
                    {
                        m_tDate = System.DateTime.Parse(value);
                    }
                    catch
                    {
                        m_Date = "01.01.1994";
                        m_tDate = DateTime.ParseExact(m_Date, "dd.MM.yyyy", null);
                    }
                }
            }
        }

        /// <summary>
        /// Returns 1, 0 or -1 by comparing the parsed keys; unparsable parts throw from Convert.
        /// </summary>
        public int CompareVersion(String V1, String V2)
        {

            UInt64 v11 = ParseVersion(V1);
            UInt64 v22 = ParseVersion(V2);

            if (v11 > v22)
            {
                return 1;
            }
            else if (v11 == v22)
            {
                return 0;
            }
            else
            {
                return -1;
            }

        }

        /// <summary>
        /// Parses both strings with Convert.ToDateTime, so unparsable input throws, and returns the
        /// sign from DateTime.Compare.
        /// </summary>
        public int DateCompare(String D1, String D2)
        {
            System.DateTime d1 = Convert.ToDateTime(D1);
            System.DateTime d2 = Convert.ToDateTime(D2);

            return DateTime.Compare(d1, d2);
        }
        /// <summary>
        /// Ein String im Format MM/JJ oder M.JJJJ.M wird als Version interpretiert und in einen UInt64 konvertiert
        /// </summary>
        public static UInt64 ParseVersion(String version)
        {
            UInt64 result = 0;

            // For month/two-digit year, years below 80 map to 20xx and the rest to 19xx, giving
            // year*100+month; "12/85" gives 198512 and "03/07" gives 200703.
            if (version.Contains("/"))
            {
                string[] v = version.Split('/');


                UInt32 i1 = (UInt32)Convert.ToInt32(v[1]);
                UInt32 i2 = (UInt32)Convert.ToInt32(v[0]);

                if (i1 < 80)
                { return (2000 + i1) * 100 + i2; }
                return (1900 + i1) * 100 + i2;
            }
            else if (version.Contains("."))
            {
                // Dotted forms just concatenate their parts, so "3.2015.1" gives 320151; a string
                // with neither separator gives 0.
                string[] v = version.Split('.');
                string st = "";
                for (int i = 0; i < v.Length; i++)
                {
                    st += v[i];
                }
                return (UInt64)Convert.ToInt64(st);
            }
            return result;
        }
    }
}

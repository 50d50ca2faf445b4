/*
 * Holds a client's license data: number, name, demo and SSV flags, program count and a time limit.
 * The path constructor and Read fill it from a license file through FLDisk, opening, querying and
 * closing it in one pass. The default constructor sets fixed demo values without reading.
 * ClientInfo and TimeLimitInfo format these values for display using the demo and SSV checks.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Resources;
using JALDERO.Install.Properties;
using Zennelia.API;

namespace JALDERO.Install.License
{
    class LicenseInfo
    {
        int _clientNo = 0, _isSSV = 0,_isDEMO = 0;
        uint _prgCount = 0;
        string _lF = "";
        string _clientName = ""; 
        System.DateTime _timeLimit;

        internal LicenseInfo()
        {
            _lF = Path.Combine(Environment.CurrentDirectory,"FLDisk.FLZ");
            _clientName = "DEMO";
            _clientNo = 96;
            _isSSV = 0;
            _isDEMO = 0;
            _prgCount = 0;
        }

        internal LicenseInfo(string PathFile)
        {
            _lF = PathFile;
            Read();
            
        }

        internal uint PrgCount()
        {
            return _prgCount;
        }

        internal String FileName
        {
            get { return _lF; }
            set { _lF = value; }
        }
        internal String ClientName
        {
            get { return _clientName; }
            set { _clientName = value; }
        }
        internal int ClientNo
        {
            get { return _clientNo; }
            set { _clientNo = value; }
        }
        internal Boolean Is_SSV
        {
            // Client number 22 counts as SSV even without the flag.
            get {if((_isSSV == 1) || (_clientNo == 22))
                    {return true;}
                return false;
                }

            set {_isSSV = value ? 1 : 0; }
        }

        internal Boolean Is_DEMO
        {
            get
            {
                // Reading this has a side effect: the combined result is written back into
                // _isDEMO, so a demo client number also sets the stored flag.
                bool result = false;
                result = (_clientNo == 96);
                result |= (_isDEMO == 1);

                _isDEMO = (result) ? 1 : 0;
                return result;
            }
        }




        /// <summary>
        /// Kundenspezifische SSV Gültigkeit
        /// </summary>
        internal System.DateTime TimeLimit
        {
            get { return _timeLimit; }
            set { _timeLimit = value;}
        }

        internal String TimeLimitStr
        {
            // Gives the short-date text in the current culture; the setter uses DateTime.Parse and
            // throws on text it cannot read.
            get { return _timeLimit.ToShortDateString(); }
            set { _timeLimit = System.DateTime.Parse(value); }
        }


        #region methods

        internal Boolean Read()
        {
            return Read(_lF);
        }

        internal Boolean Read(string PathFile)
        {
            // Resets every field except _isDEMO, so a file that fails to open leaves a MinValue
            // limit, zero programs and a false return.
            TimeLimit = System.DateTime.MinValue;
            _lF = PathFile;
            _clientNo = 0;
            _clientName = "";
            _isSSV = 0;
            _prgCount = 0;

            if (FLDisk.Open(PathFile) == 0)
            {
                // A client number that is not an integer throws FormatException out of Read before
                // FLDisk.Close is reached.
                _clientNo = Int32.Parse(FLDisk.ClientNumber());
                _clientName = FLDisk.ClientName();
                _isDEMO = FLDisk.IsDemo();
                _isSSV = FLDisk.IsSSV();
                _prgCount = FLDisk.ProgramCount();
                string bdate = "";
                int date = 0;
                int month = 0;
                int year = 13;

                bdate = FLDisk.BuildDate();
                string[] b;
                string[] c;
                try
                {
                    // The build date is read as day.month.year first, then as year-month-day with
                    // dashes; if both fail the limit becomes tomorrow.
                    b = bdate.Split('.');
                    year = Convert.ToInt32(b[2]);
                    month = Convert.ToInt32(b[1]);
                    date = Convert.ToInt32(b[0]);
                    TimeLimit = new System.DateTime(year, month, date);
                }
                catch
                {
                    try
                    {
                        c = bdate.Split('-');
                        year = Convert.ToInt32(c[0]);
                        month = Convert.ToInt32(c[1]);
                        date = Convert.ToInt32(c[2]);
                        TimeLimit = new System.DateTime(year, month, date);
                    }
                    catch
                    {
                        TimeLimit = System.DateTime.Today.AddDays(1);
                    }
                }
                FLDisk.Close();
            }
            // Passes the limit through its short-date string, keeping only the date part.
            TimeLimitStr = TimeLimit.ToShortDateString();

            // Success means at least one licensed program.
            return (_prgCount != 0);
        }

        public string ClientInfo()
        {
            if (Is_DEMO)
            {
                return "DEMO VERSION";
            }
            else
            {
                // Pads the label and the "number / name" value to 25 characters each, separated by
                // a tab.
                return String.Format("{0,-25} \t{1,-25}",Resources.customer,ClientNo.ToString() + " / " + ClientName);
            }
        }

        public string TimeLimitInfo()
        {
            if (Is_SSV)
            {
                return String.Format("{0,-25} \t{1,-25}", Resources.licUntil, TimeLimitStr);
            }
            else
            {
                return "";
            }
        }


        #endregion


    }
}

/*
 * Tracks which installation is active in a folder using two files: a history file that gains one
 * line per switch, and a file whose first line names the active installation. ReadVersion parses
 * the last history line into NAME and DATE, and ReadSwap reads the active file. Write appends a
 * history line and adopts the name and folder. The date is kept both as text and as a DateTime,
 * and each setter updates the other.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace JALDERO.Install.Swaping
{
    public class Swap
    {
        string _pfad;
        string _historyName = "LABEL.HISTORY";
        string _swapName = "activeInstallation.txt";

        string _fileName = "";
        string _format = "";
        string _name = "";
        DateTime _dateTime = DateTime.MinValue;
        string _date = DateTime.MinValue.ToShortDateString();


        public Swap(string p)
        {
            _pfad = p;
        }

        public string NAME
        {
            set {
                _name = value;
            }
            get {
                // Tabs are turned into spaces.
                return _name.Replace('\t',' ');
            }
        }

        public string DATE
        {
            set 
            { 
                _date = value;
                // If parsing fails, TryParse sets _dateTime to DateTime.MinValue, and the getter
                // then returns that.
                DateTime.TryParse(_date,out _dateTime);
            }
            get 
            {
                return _dateTime.ToShortDateString();
            }
        }

        public DateTime DATETIME
        {
            set
            {
                _dateTime = value;
                _date = _dateTime.ToString();
            }
            get
            {
                return _dateTime;
            }
        }




        public bool ReadVersion()
        {
            bool result = false;
            _fileName = Path.Combine(_pfad, _historyName);

            try
            {
                StreamReader fs = new StreamReader(_fileName);
                string read = "";
                //Suche letzte Zeile im File
                while (!fs.EndOfStream)
                {
                    read = fs.ReadLine();
                }

                // Lines hold the name, an optional tab and date, then ';' and the write time, and
                // ';' must be at index 2 or later. Example: "V2 ; <time>" gives NAME "V2 ",
                // keeping the space Write puts before ';'. Older key=value lines store the text
                // after '=' and leave DATE unchanged.
                int j = read.IndexOf(";");
                if (j > 1)
                {
                    _name = read.Substring(0, j);
                    //version <tab> <date>
                    j = _name.IndexOf('\t');
                    if (j > 1)
                    {
                        DATE = _name.Substring(j + 1);
                        NAME = _name.Remove(j);
                    }
                    else
                    {
                        NAME = read.Substring(0, j);
                    }
                    result = true;
                }
                else if ((j = read.IndexOf("=")) > 1)
                {
                    //old format with '='
                    _name = read.Substring(j + 1);
                    result = true;
                }
                fs.Close();
            }
            catch
            {
                // A missing or unreadable file gives an empty name and false.
                NAME = "";
                result = false;
            }
            return result;
        }

        public bool ReadSwap()
        {
            bool result = false;
            _fileName = Path.Combine(_pfad, _swapName);
            try
            {
                StreamReader fs = new StreamReader(_fileName);
                // Only the first line is used.
                _name = fs.ReadLine();
                fs.Close();
                result = true;
            }
            catch
            {
                NAME = "";
                result = false;
            }
            return result;
        }

        public bool Write(string swapName)
        {
            return Write(_pfad, swapName);
        }

        bool Write(string path, string swapName)
        {
            // Returns false without writing when the folder is missing; on success the name and
            // folder become this object's state.
            if (!Directory.Exists(path))
            {
                return false;
            }
            bool result = true, append = true;

            string fileHist = Path.Combine(path, _historyName);
            // _format is only ever empty, so the line is the name, " ; " and the current time,
            // which is the form ReadVersion parses.
            string settext = _format + swapName + " ; " + DateTime.Now.ToString();

            try
            {
                using (StreamWriter fp = new StreamWriter(fileHist, append))
                {
                    fp.WriteLine(settext);
                    fp.Close();
                }
                _name = swapName;
                _fileName = fileHist;
                _pfad = path;
            }
            catch (Exception e)
            {
                MessageBox.Show(e.Message);
                result = false;
            }
            return result;
        }


    }
}

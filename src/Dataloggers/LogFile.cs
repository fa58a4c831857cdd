/*
 * Appends timestamped comma-separated records to a text file, one line per WriteData call, and
 * stops writing once ten million records have been written. The FileName constructor and Open both
 * open a file in append mode, Clear reopens the same file emptied, and Close releases the writer.
 * An IOException while opening, clearing or writing blanks the file name and marks the log closed
 * before rethrowing, so LogFileAvaliable then reports false.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic;

namespace Dataloggers
{
    public class LogFile
    {
        private bool IsOpen;
        private System.IO.StreamWriter Writer;
        private string DataFileName;
        /// <summary>
        /// Counts lines written since the last open or clear, and goes past 10,000,000 once to mark
        /// that the limit was hit.
        /// </summary>
        private long RecordsWritten;

        public LogFile(string FileName)
        {
            try
            {
                DataFileName = FileName;
                RecordsWritten = 0;
                // The true argument appends to an existing file instead of overwriting it.
                Writer = new System.IO.StreamWriter(FileName, true);
                IsOpen = true;
            }
            catch (System.IO.IOException ex)
            {
                DataFileName = "";
                IsOpen = false;
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public LogFile()
        {
            // No writer is created here, so Open must be called before WriteData or Clear.
            IsOpen = false;
        }

        public void Clear()
        {
            try
            {
                Writer.Close();
                // The false argument truncates the file, which drops all earlier records, so the
                // count restarts at zero.
                Writer = new System.IO.StreamWriter(DataFileName, false);
                RecordsWritten = 0;
            }
            catch (System.IO.IOException ex)
            {
                MessageBox.Show(ex.ToString());
                DataFileName = "";
                IsOpen = false;
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public void Open(string FileName)
        {
            try
            {
                // A file still open is closed first, so its writer is flushed and let go.
                Close();
                DataFileName = FileName;
                RecordsWritten = 0;
                Writer = new System.IO.StreamWriter(FileName, true);
                IsOpen = true;
            }
            catch (System.IO.IOException ex)
            {
                DataFileName = "";
                IsOpen = false;
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public void Close()
        {
            if (IsOpen)
            {
                // The IsOpen check lets a second Close, or a Close after a failed open, do
                // nothing.
                Writer.Close();
                IsOpen = false;
            }
        }

        public void WriteData(ref string MsgType, string NodeId, string str)
        {
            // After 10,000,000 lines, the next call shows this message and raises the count to
            // 10,000,001. Every later call fails the check below and writes nothing, so the
            // message appears only once.
            if (RecordsWritten == 10000000L)
            {
                MessageBox.Show("The max number of records (10,000,000) has been exceeded. Datalogging will be stopped.", "Max Records", MessageBoxButtons.OK, MessageBoxIcon.Information);
                RecordsWritten++;
                return;
            }
            if (RecordsWritten <= 10000000)
            {
                try
                {
                    // The timestamp is formatted with the current culture's default DateTime
                    // format.
                    Writer.WriteLine(DateAndTime.Now.ToString() + "," + MsgType + "," + NodeId + "," + str);
                    RecordsWritten++;
                }
                catch (System.IO.IOException ex)
                {
                    MessageBox.Show(ex.ToString());
                    DataFileName = "";
                    IsOpen = false;
                    throw ex;
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        public bool LogFileAvaliable
        {
            get
            {
                return IsOpen;
            }
        }
    }
}

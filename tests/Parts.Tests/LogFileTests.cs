/*
 * Checks LogFile on a temporary file that already holds one line. Clear must empty the file, a
 * second Close must do no harm, and a new Open must append rather than truncate.
 */
using System.IO;
using Dataloggers;
using Xunit;

public class LogFileTests {
    [Fact]
    public void WritesLinesAppendsClearsAndClosesOnce() {
        string path = Path.GetTempFileName();
        try {
            File.WriteAllText(path, "earlier\n");
            var log = new LogFile();
            // LogFileAvaliable is false before any Open.
            Assert.False(log.LogFileAvaliable);
            log.Open(path);
            string type = "Sent";
            log.WriteData(ref type, "0012", "00050A81000004");
            log.Clear();
            log.WriteData(ref type, "0012", "00050A81000004");
            log.Close();
            log.Close();
            Assert.False(log.LogFileAvaliable);
            string[] lines = File.ReadAllLines(path);
            // A single line shows that Clear removed both the earlier line and the first write.
            Assert.Single(lines);
            // Only the end of the line is checked; what comes before ",Sent" is not tested.
            Assert.EndsWith(",Sent,0012,00050A81000004", lines[0]);

            // Opening again appends.
            log.Open(path);
            log.WriteData(ref type, "0013", "00");
            log.Close();
            Assert.Equal(2, File.ReadAllLines(path).Length);
        } finally {
            File.Delete(path);
        }
    }
}

/*
 * Tests two libraries with xUnit. The first test logs a message, then rebuilds the day's log file
 * path and checks that the file holds the text. The second converts values to strings and back
 * with the TCP library, checking round trips for a date, a decimal and booleans, and that a failed
 * parse gives an empty string.
 */
using System;
using System.IO;
using System.Windows.Forms;
using LibErrorLoggerNet2;
using LibRemoteDataService;
using Xunit;

namespace Libs.Tests
{
    public class LibTests
    {
        [Fact]
        public void Log_AppendsTheEntryToTheDailyLogFile()
        {
            // The Guid makes the message unique, so Contains cannot match an entry left by an
            // earlier run.
            string message = "log test " + Guid.NewGuid();
            string err = "";

            Assert.True(LibErrorLogToDiskNet2.Log(message, false, ref err));

            DateTime now = DateTime.Now;
            // The expected name is the executable file name plus a date suffix, for example
            // app.exe_2024_03_05.log.
            string file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                "ExampleVendor", Application.ProductName.Trim(),
                Path.GetFileName(Application.ExecutablePath) + now.ToString("_yyyy_MM_dd") + ".log");
            Assert.Contains(message, File.ReadAllText(file));
        }

        [Fact]
        public void ConvertObjectToString_And_Back_RoundTrip_And_FailedParseGivesEmpty()
        {
            DateTime date = new DateTime(2024, 3, 5, 14, 7, 9);
            Assert.Equal(date, LibTcpNet.ConvertStringToObject(LibTcpNet.ConvertObjectToString(date), typeof(DateTime)));
            Assert.Equal(12.5m, LibTcpNet.ConvertStringToObject(LibTcpNet.ConvertObjectToString(12.5m), typeof(decimal)));
            // False is written as "0", and the next line checks that "0" reads back as false.
            Assert.Equal("0", LibTcpNet.ConvertObjectToString(false));
            Assert.Equal(false, LibTcpNet.ConvertStringToObject("0", typeof(bool)));
            Assert.Equal(true, LibTcpNet.ConvertStringToObject(LibTcpNet.ConvertObjectToString(true), typeof(bool)));

            // A failed parse returns an empty string rather than throwing, so the result is
            // compared with a string, not an int.
            Assert.Equal("", LibTcpNet.ConvertStringToObject("not a number", typeof(int)));
        }
    }
}

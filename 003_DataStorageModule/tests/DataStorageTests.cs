/*
 * Exercises the data file, its data sets and the settings file through new temporary folders, so
 * the tests share no files. cldata opens an existing XML file, creates or finds named data sets
 * and saves them on Close. clDataSet keeps a current row that navigation, reads and writes act on.
 * Failures return false or null and set IsError, and reading LastErrorMessage clears both the flag
 * and the message. getField and getValue return text, or fill a byte array passed by reference
 * instead.
 */
using System;
using System.IO;
using Xunit;

namespace DataStorageModule.Tests
{
    public class DataStorageTests
    {
        static string NewFolder()
        {
            string folder = Path.Combine(Path.GetTempPath(), "data" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            return folder;
        }

        /// <summary>An open data file in a new folder, holding only its root element</summary>
        static cldata NewData(out string folder)
        {
            folder = NewFolder();
            // Open fails on a missing file, as D1_ErrorsAreReportedOnce shows, so a file holding
            // only the root element is written first.
            File.WriteAllText(Path.Combine(folder, "data.xml"), "<Data/>");
            var data = new cldata();
            Assert.True(data.Open(folder, "data.xml"));
            return data;
        }

        // getField and getValue take the byte array by reference: C# can't leave it out
        static string Text(clDataSet ds, string field) { byte[] none = null; return ds.getField(field, ref none); }
        static string Text(clSettings settings, string name) { byte[] none = null; return settings.getValue(name, ref none); }

        [Fact]
        public void D1_DataSetIsSavedAndFoundAgainAfterReopening()
        {
            var data = NewData(out string folder);
            clDataSet ds = data.CreateDataSet("My Places", new[] { "Place Name", "Note" });
            Assert.True(ds.AddRow());
            // The name contains a space and the value contains the XML markup characters <, > and
            // &, so both must survive saving.
            Assert.True(ds.setField("Place Name", "Rome <old> & new"));
            Assert.True(data.Close());
            Assert.False(data.FileOpen);

            Assert.True(data.Open(folder, "data.xml"));
            // The space in "My Places" is stored as an underscore in the element name.
            Assert.Contains("<My_Places>", File.ReadAllText(Path.Combine(folder, "data.xml")));
            clDataSet again = data.GetDataSet("My Places");
            Assert.Equal(1, again.RowCount);
            // After reopening, the field is found by its stored name Place_Name, and the markup
            // characters come back unchanged.
            Assert.Equal("Rome <old> & new", Text(again, "Place_Name"));
        }

        [Fact]
        public void D1_ErrorsAreReportedOnce()
        {
            var data = new cldata();
            Assert.False(data.Open(NewFolder(), "missing.xml"));
            Assert.Equal("Data File Not Found!", data.LastErrorMessage);

            Assert.False(data.Save());
            Assert.Null(data.CreateDataSet("Places", new[] { "Name" }));
            Assert.Null(data.GetDataSet("Places"));
            // Only one message is held: after three failures on the closed instance, it reads
            // "Data File Closed!".
            Assert.Equal("Data File Closed!", data.LastErrorMessage);

            data = NewData(out _);
            Assert.Null(data.GetDataSet("Unknown"));
            Assert.True(data.IsError);
            Assert.Equal("Dataset Not Found!", data.LastErrorMessage);
            // Reading LastErrorMessage on the line above cleared the error, so both the flag and
            // the text are now empty.
            Assert.False(data.IsError);
            Assert.Equal("", data.LastErrorMessage);

            // A Close whose save fails keeps the file open with its changes
            data = NewData(out string folder);
            data.CreateDataSet("Places", new[] { "Name" });
            data.GetDataSet("Places").AddRow();
            // Deleting the folder makes the save inside Close fail.
            Directory.Delete(folder, true);
            Assert.False(data.Close());
            Assert.True(data.IsError);
            Assert.True(data.FileOpen);
            Directory.CreateDirectory(folder);
            // Once the folder exists again, a second Close saves the row still held in memory. The
            // reopened file then shows the row survived the failed Close.
            Assert.True(data.Close());
            Assert.True(data.Open(folder, "data.xml"));
            Assert.Equal(1, data.GetDataSet("Places").RowCount);
        }

        [Fact]
        public void D2_RowsMoveAddAndDelete()
        {
            clDataSet ds = NewData(out _).CreateDataSet("Places", new[] { "Name" });
            Assert.Equal(0, ds.RowCount);
            foreach (string name in new[] { "A", "B", "C" })
            {
                Assert.True(ds.AddRow());
                // A new row starts with every field empty and becomes the current row.
                Assert.Equal("", Text(ds, "Name"));
                ds.setField("Name", name);
            }
            Assert.Equal(3, ds.RowCount);

            // Rows are numbered from 1 to RowCount, so for 3 rows both 0 and 4 are rejected.
            Assert.False(ds.SetRow(0));
            Assert.False(ds.SetRow(4));
            Assert.True(ds.SetRow(2));
            Assert.Equal("B", Text(ds, "Name"));
            Assert.True(ds.NextRow());
            // At the last row NextRow returns false and stays on C.
            Assert.False(ds.NextRow());
            Assert.Equal("C", Text(ds, "Name"));
            Assert.True(ds.FirstRow());
            Assert.Equal("A", Text(ds, "Name"));
            Assert.True(ds.LastRow());
            Assert.Equal("C", Text(ds, "Name"));

            Assert.True(ds.SetRow(2));
            // Deleting row 2 ("B") leaves A and C, and the current row moves back to the first
            // row.
            Assert.True(ds.DeleteRow());
            Assert.Equal(2, ds.RowCount);
            Assert.Equal("A", Text(ds, "Name"));
            Assert.True(ds.NextRow());
            Assert.Equal("C", Text(ds, "Name"));
        }

        [Fact]
        public void D2_FieldsHoldTextAndBytes()
        {
            clDataSet ds = NewData(out _).CreateDataSet("Files", new[] { "Name", "Data" });
            ds.AddRow();
            Assert.True(ds.setField("Data", new byte[] { 1, 2, 3 }));
            // Bytes are stored as Base64: {1, 2, 3} becomes "AQID".
            Assert.Equal("AQID", Text(ds, "Data"));
            byte[] bytes = new byte[0];
            // When an array is passed in, getField decodes the bytes into it and returns "".
            Assert.Equal("", ds.getField("Data", ref bytes));
            Assert.Equal(new byte[] { 1, 2, 3 }, bytes);

            Assert.False(ds.setField("Unknown", "x"));
            Assert.Null(Text(ds, "Unknown"));
            // The unknown field fails on both write and read and marks the data set as being in
            // error.
            Assert.True(ds.IsError);
        }

        [Fact]
        public void D3_SettingsFileIsMadeAndKeepsValues()
        {
            string file = Path.Combine(NewFolder(), "settings.xml");
            var settings = new clSettings(file);
            // The constructor creates the settings file if it does not exist.
            Assert.True(File.Exists(file));
            Assert.Null(Text(settings, "Missing"));

            Assert.True(settings.setValue("Window Left", "10"));
            Assert.True(settings.setValue("Window Left", "20"));
            Assert.True(settings.setValue("Key", new byte[] { 9, 8 }));
            // Names must match exactly, so "Window" does not find "Window Left".
            Assert.Null(Text(settings, "Window"));

            // A new instance reads from disk, which shows that setValue saved each value at once.
            var again = new clSettings(file);
            Assert.Equal("20", Text(again, "Window Left"));
            byte[] bytes = new byte[0];
            Assert.Equal("", again.getValue("Key", ref bytes));
            Assert.Equal(new byte[] { 9, 8 }, bytes);
            // Exactly one Window_Left element exists, so the second setValue replaced the value
            // rather than adding another.
            Assert.Single(System.Xml.Linq.XDocument.Load(file).Root.Elements("Window_Left"));

            // A value that holds the end of a CDATA section and markup stays one value
            Assert.True(again.setValue("Note", "a]]><Extra/><![CDATA[b"));
            Assert.Equal("a]]><Extra/><![CDATA[b", Text(new clSettings(file), "Note"));
            // No Extra element appears in the saved file, so the markup inside the value was
            // stored as text.
            Assert.Empty(System.Xml.Linq.XDocument.Load(file).Root.Elements("Extra"));
        }
    }
}

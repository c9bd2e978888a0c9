using System;
using System.Xml;
using System.Runtime.InteropServices;

namespace DataStorageModule
{
    public class cldata
    {
        public cldata()
        {
            sStorageFileName = "";
            sStorageFilePath = "";
            bFileOpen = false;
            sLastErrorMessage = "";
            bError = false;
            oXMLDom = new XmlDocument();
        }

        public bool FileOpen { get { return (bFileOpen); } }
        public bool IsError { get { return (bError); } }
        /// <summary>
        /// Reading the message clears both the text and the error flag, so it can be read only once
        /// per failure.
        /// </summary>
        public string LastErrorMessage { get { string strValue = sLastErrorMessage; sLastErrorMessage = ""; bError = false; return (strValue); } }
        
        public bool Close()
        {
            bool bReturnValue;
            try
            {
                // Unsaved changes are written before the document is discarded; if Save fails,
                // the file stays open with its changes and Save's error is reported.
                if (bFileOpen)
                { if (!Save()) { return false; } }
                // A fresh document replaces the old one so a later Open starts from an empty tree.
                oXMLDom = new XmlDocument();
                bFileOpen = false;
                bReturnValue = true;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        public bool Save()
        {
            bool bReturnValue;
            try
            {
                if (bFileOpen)
                {   //save the data
                    oXMLDom.Save(sStorageFilePath + sStorageFileName);
                    bReturnValue = true;
                }
                else
                {   //Error file not open
                    sLastErrorMessage = "Data File Closed!";
                    bReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        public bool Open(string path, string filename)
        {
            bool bReturnValue;
            try
            {
                sStorageFilePath = path;
                // A trailing backslash is added so path and file name can be joined by plain
                // concatenation.
                if (!sStorageFilePath.EndsWith(@"\")) { sStorageFilePath += @"\"; }
                sStorageFileName = filename;
                if (System.IO.File.Exists(sStorageFilePath + sStorageFileName))
                {   //open the document
                    // A load failure, such as malformed XML, leaves the file closed, so a later Save
                    // can't write a partly loaded document over it.
                    bFileOpen = false;
                    oXMLDom.Load(sStorageFilePath + sStorageFileName);
                    bFileOpen = true;
                    bReturnValue = true;
                }
                else
                {   //Error File Not Found
                    sLastErrorMessage = "Data File Not Found!";
                    bReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        /// <summary>
        /// This Procedure creates an initial empty dataset,
        /// containing blank data (cldata.getField will return Null)
        /// </summary>
        /// <param name="datasetname">The Name of the dataset, this is displayed in the GetDataSet Function</param>
        /// <param name="nodeList">The Column Fieldnames</param>
        /// <returns>A DataSet Object</returns>
        public clDataSet CreateDataSet(string datasetname, string[] nodeList)
        {
            clDataSet retVal;
            try
            {   //Verify that the data file is open
                if (bFileOpen)
                {   //Dataset Name can't have Spaces
                    // Element names cannot contain spaces, so "My Table" is stored as "My_Table";
                    // GetDataSet applies the same replacement so lookups match.
                    datasetname = datasetname.Replace(" ", "_");
                    //Create the DataSet Object
                    XmlElement xeDataSet = oXMLDom.CreateElement(datasetname);
                    //Initialize the first (blank) row element in the data set
                    string strRow = "<Row>";
                    // The first row holds every column with placeholder text and acts as the
                    // template row; AddRow clones it, and row numbering for data starts at 1.
                    for (int n = 0; n <= nodeList.GetUpperBound(0); n++)
                    {   //Column Names can't have spaces
                        // Each value is wrapped in CDATA so it can hold markup characters; other
                        // characters that are invalid in element names still make the InnerXml
                        // assignment throw, which is reported through the catch.
                        strRow += "<" + nodeList[n].Replace(" ", "_") + "><![CDATA[Blank Row]]></" + nodeList[n].Replace(" ", "_") + ">";
                    }
                    strRow += "</Row>";
                    xeDataSet.InnerXml = strRow;

                    //Add & Save the Dataset to the File
                    oXMLDom.DocumentElement.AppendChild(xeDataSet);
                    // Every new dataset is written to disk at once; Save's result is not checked,
                    // so a failed write shows only through IsError.
                    Save();
                    //return a DataSet object
                    retVal = new clDataSet(ref xeDataSet);
                }
                else
                {   //Error File Not Open
                    sLastErrorMessage = "Data File Closed!";
                    retVal = null;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                retVal = null;
            }
            return retVal;
        }

        public clDataSet GetDataSet(string datasetname)
        {
            clDataSet retVal;
            try
            {   //Verify the data file is open
                if (bFileOpen)
                {   //Dataset Name can't have Spaces
                    datasetname = datasetname.Replace(" ", "_");
                    //search for a dataset that has a matching name, if one is found then use it to initialize the DataSet Object
                    foreach (XmlNode nData in oXMLDom.DocumentElement.SelectNodes(datasetname))
                    {
                        if (nData.Name == datasetname)
                        {

                            XmlElement xeDataSet = (XmlElement)nData;
                            return new clDataSet(ref xeDataSet);
                        }
                    }
                    // Thrown only so the catch below records the message and sets IsError, giving
                    // a null result.
                    throw new Exception("Dataset Not Found!");
                }
                else
                {   //Error File Not Open
                    // The closed-file paths set the message but not bError, so IsError stays
                    // false; callers must test for a null or false result.
                    sLastErrorMessage = "Data File Closed!";
                    retVal = null;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                retVal = null;
            }
            return retVal;
        }
        #region Private Variables
        string sStorageFileName;
        string sStorageFilePath;
        bool bFileOpen;
        string sLastErrorMessage;
        bool bError;
        XmlDocument oXMLDom;
        #endregion
    }

    public class clDataSet
    {
        public int RowCount
        {
            // Child 0 is the template row written by CreateDataSet, so a set holding only that row
            // reports zero rows.
            get { return oNode.ChildNodes.Count - 1; }
        }

        public bool IsError { get { return (bError); } }
        public string LastErrorMessage { get { string strValue = sLastErrorMessage; sLastErrorMessage = ""; bError = false; return (strValue); } }
        
        public bool SetRow(int row)
        {
            // Row 0 is the template row, so valid indexes run from 1 to ChildNodes.Count - 1.
            if (row < oNode.ChildNodes.Count && row > 0)
            {
                iRowNumber = row;
                oRow = (XmlElement)oNode.ChildNodes.Item(iRowNumber);
                return true;
            }
            else
            {
                return false;
            }
        }

        public bool NextRow()
        {
            iRowNumber++;
            if (iRowNumber < oNode.ChildNodes.Count)
            {
                oRow = (XmlElement)oNode.ChildNodes.Item(iRowNumber);
                return true;
            }
            else
            {
                // Undoing the increment leaves the cursor on the last row when there is no next
                // one, so repeated calls keep returning false without drifting past the end.
                iRowNumber--;
                return false;
            }
        }

        public bool FirstRow()
        {
            bool bReturnValue;
            try
            {   //Row Zero is the DataSet Header and Contains the fieldnames
                // In a set holding only the template row, Item(1) is null, so oRow becomes null
                // and the call still returns true; the field methods then fail through their catch
                // blocks.
                iRowNumber = 1;
                oRow = (XmlElement)oNode.ChildNodes.Item(iRowNumber);
                bReturnValue = true;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        public bool LastRow()
        {
            bool bReturnValue;
            try
            {
                oRow = (XmlElement)oNode.LastChild;
                iRowNumber = oNode.ChildNodes.Count - 1;
                bReturnValue = true;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        /// <summary>
        /// Add a Blank Row to the Bottom of the DataSet
        /// </summary>
        /// <returns></returns>
        public bool AddRow()
        {
            bool bReturnValue;
            try
            {   
                // Use the Header to create a blank row in the data set
                XmlElement xeRow = (XmlElement)oNode.AppendChild(oNode.FirstChild.Clone());
                // LastRow moves the cursor onto the new row, so the following setField calls write
                // to it.
                if (LastRow())
                {
                    // Remove the Data from the new row
                    foreach (XmlNode xnField in xeRow.ChildNodes)
                    {
                        // This assumes each field's first child is a text or CDATA node; the
                        // template built by CreateDataSet always has one, so clearing its value
                        // keeps the node for later writes.
                        xnField.FirstChild.Value = string.Empty;
                    }
                    bReturnValue = true;
                }
                else
                {
                    bReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        /// <summary>
        /// Delete the Current Row from the DataSet
        /// </summary>
        /// <returns></returns>
        public bool DeleteRow()
        {
            bool bReturnValue;
            try
            {
                // With only the template row left, nothing is removed, but the cursor still resets
                // and true is returned.
                if (oNode.ChildNodes.Count > 1)
                {   //Keep one row (For Field Names)
                    oNode.RemoveChild(oRow);
                }
                //Reset Row Counter
                iRowNumber = 1;
                // After deleting, the cursor goes back to row 1 rather than staying near the
                // deleted row; if only the template remains this yields null.
                oRow = (XmlElement)oNode.ChildNodes.Item(iRowNumber);
                bReturnValue = true;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }
        /// <summary>
        /// Get the Data from the current row of the DataSet
        /// </summary>
        /// <param name="fieldname">The Name of the Field</param>
        /// <param name="byteArray">If the Field Contains Binary Data, initialize this array to its byte count
        ///  
        ///  Example:
        ///     byte[] bFileData = new byte[myLocalFile.Length];
        ///     clDataSet.getField("MyBinaryFieldName", ref bFileData);
        /// 
        /// </param>
        /// <returns></returns>
        public string getField(string fieldname, [Optional, DefaultParameterValue(null)] ref byte[] byteArray)
        {
            String retVal;
            try
            {   // Strip any spaces from the fieldname -> "Spaces can't be in fieldnames"
                fieldname = fieldname.Replace(" ", "_");
                XmlNode xn = null;
                // Find the Field Name
                foreach (XmlNode child in oRow.ChildNodes)
                {
                    // Matching is exact and case-sensitive against the space-replaced name; if no
                    // field matches, xn stays null and the dereference below lands in the catch,
                    // returning null with IsError set.
                    if (child.Name == fieldname) { xn = child; break; }
                }
                // if the data is supposed to be Binary return a byte array as well as a string
                if (byteArray != null)
                {   // Only convert if the field is not empty
                    if (xn.FirstChild.Value != string.Empty)
                    {   // If the field has no data, return an empty string;
                        // If the field has data, convert it to binary
                        byteArray = Convert.FromBase64String(xn.FirstChild.Value);
                        // On a binary read the decoded bytes go out through byteArray and the
                        // string result is empty; an empty field leaves byteArray unchanged.
                        retVal = "";
                    }
                    else
                    {   //Return the Empty String
                        retVal = xn.FirstChild.Value;
                    }
                }
                else
                {   // Return a string
                    retVal = xn.FirstChild.Value;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                retVal = null;
            }
            return retVal;
        }
        /// <summary>
        /// Set Field Data in the current row of the DataSet
        /// </summary>
        /// <param name="fieldname">The name of the field</param>
        /// <param name="value">String Data to be written to the field</param>
        /// <returns></returns>
        public bool setField(string fieldname, string value)
        {
            bool bReturnValue;
            try
            {   // Strip any spaces from the fieldname -> "Spaces can't be in fieldnames"
                fieldname = fieldname.Replace(" ", "_");
                XmlNode xn = null;
                // Find the Field Name and set it
                foreach (XmlNode child in oRow.ChildNodes)
                {
                    if (child.Name == fieldname)
                    {
                        child.FirstChild.Value = value; xn = child; break;
                    }
                }
                // If the field was Set, return TRUE, if not field data NOT SET return FALSE
                if (xn != null)
                {   // Found, was set
                    bReturnValue = true;
                }
                else
                {   //Error Not Found - Data Not Set
                    bReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        /// <summary>
        /// Save Binary Data to the current row and field
        /// </summary>
        /// <param name="fieldname"></param>Name of the field
        /// <param name="value"></param>A byte array containing data
        /// <returns></returns>True if Data Set, False if not set
        public bool setField(string fieldname, byte[] value)
        {
            bool bReturnValue;
            try
            {
                fieldname = fieldname.Replace(" ", "_");
                XmlNode xn = null;
                // Find the Field Name and set it
                foreach (XmlNode child in oRow.ChildNodes)
                {
                    // Binary data is stored as base64 text, for example bytes {1,2,3} become
                    // "AQID", which getField decodes back.
                    if (child.Name == fieldname) { child.FirstChild.Value = Convert.ToBase64String(value); xn = child; break; }
                }
                // If the field was Set, return TRUE, if not field data NOT SET return FALSE
                if (xn != null)
                {   // Found, was set
                    bReturnValue = true;
                }
                else
                {   //Error Not Found - Data Not Set
                    bReturnValue = false;
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }
        
        /// <summary>
        /// Constructor - Creates a Dataset object.  Should be initialized by "GetDataSet" or "CreateDataSet".
        /// </summary>
        /// <param name="node"></param>An Xml Element Object - Passed by Reference
        public clDataSet(ref XmlElement node)
        {
            // The cursor starts on row 1, the first data row after the template; in a set holding
            // only the template row oRow is null.
            bError = false;
            sLastErrorMessage = "";
            oNode = node;
            iRowNumber = 1;
            oRow = (XmlElement)oNode.ChildNodes.Item(iRowNumber);
        }
        #region Private Variables
        XmlElement oNode;
        XmlElement oRow;
        int iRowNumber;
        bool bError;
        string sLastErrorMessage;
        #endregion
    }

    public class clSettings
    {
        public clSettings(string xmlFileWithPath)
        {
            sLastErrorMessage = "";
            bError = false;
            oXMLDom = new XmlDocument();
            sXMLFileWithPath = "";
            oSettings = null;
            try
            {
                // Doubled backslashes are collapsed so an escaped path still points at the same
                // file; the first character is kept, so a network path's leading \\ stays.
                sXMLFileWithPath = xmlFileWithPath.Substring(0, 1) + xmlFileWithPath.Substring(1).Replace(@"\\", @"\");
                // A missing settings file is created with an empty Settings root so the Load below
                // always has a document to read.
                if (!System.IO.File.Exists(sXMLFileWithPath))
                {   //Create the Settings File
                    XmlWriterSettings xws = new XmlWriterSettings();
                    xws.Indent = true;
                    using (XmlWriter xw = XmlWriter.Create(sXMLFileWithPath, xws))
                    {
                        xw.WriteStartDocument();
                        xw.WriteComment("Application Settings Created " + DateTime.Now.ToString("MMMM d, yyyy"));
                        xw.WriteStartElement("Settings");
                        xw.WriteEndElement();
                        xw.WriteEndDocument();
                    }
                }
                //Open the File
                oXMLDom.Load(sXMLFileWithPath);
                oSettings = oXMLDom.DocumentElement;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                // On failure oSettings stays null and every later get or set ends in its catch
                // block.
                bError = true;
                
            }
        }
        public bool IsError { get { return (bError); } }
        public string LastErrorMessage { get { string strValue = sLastErrorMessage; sLastErrorMessage = ""; bError = false; return (strValue); } }

        public string getValue(string fieldname, [Optional, DefaultParameterValue(null)] ref byte[] byteArray)
        {
            String retVal;
            try
            {   // Strip any spaces from the fieldname -> "Spaces can't be in fieldnames"
                fieldname = fieldname.Replace(" ", "_");
                XmlNode xn = null;
                // Find the Field Name
                foreach (XmlNode child in oSettings.ChildNodes)
                {
                    // xn ends up as the last child scanned; the check that follows discards it
                    // unless its name really matches. With no children at all xn stays null.
                    xn = child;
                    if (child.Name == fieldname) { break; }
                }
                // Strip out any fieldnames that are similar - but not the same
                if (xn != null && xn.Name != fieldname) { xn = null; }
                // if the data is supposed to be Binary return a byte array as well as a string
                if (byteArray != null)
                {   // Only convert if the field is not empty
                    if (xn != null)
                    {   //If the value is empty, return empty
                        if (xn.FirstChild.Value != string.Empty)
                        {   // Convert the strING to byte array
                            byteArray = Convert.FromBase64String(xn.FirstChild.Value);
                            retVal = "";
                        }
                        else
                        {   //Return the Empty String
                            retVal = xn.FirstChild.Value;
                        }
                    }
                    else
                    {
                        retVal = null;
                    }
                }
                else
                {   
                    if (xn != null)
                    {   //Return the String
                        retVal = xn.FirstChild.Value;
                    }
                    else
                    {
                        retVal = null;
                    }
                }
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                retVal = null;
            }
            return retVal;
        }

        public bool setValue(string fieldname, string value)
        {
            bool bReturnValue;
            try
            {   // Strip any spaces from the fieldname -> "Spaces can't be in fieldnames"
                fieldname = fieldname.Replace(" ", "_");
                XmlNode xn = null;
                // Find the Field Name and set it
                foreach (XmlNode child in oSettings.ChildNodes)
                {
                    if (child.Name == fieldname)
                    {
                        child.FirstChild.Value = value; xn = child; break;
                    }
                    else
                    {
                        // Clearing xn on each non-matching child means that when the loop ends
                        // without a match, xn is null and a new element is appended.
                        xn = null;
                    }
                }
                // If the field was not found, add a new field to the end
                if (xn == null)
                {   //Create an XmlElement
                    // The value goes into CDATA, so markup characters are allowed; CDATA can't
                    // hold "]]>", so such a value is stored as escaped text. A name that is invalid
                    // for an element makes CreateElement throw.
                    XmlElement xeNode = oXMLDom.CreateElement(fieldname);
                    xeNode.AppendChild(value != null && value.Contains("]]>") ? (XmlNode)oXMLDom.CreateTextNode(value) : oXMLDom.CreateCDataSection(value));
                    //Add the Node
                    oSettings.AppendChild(xeNode);
                }
                //Save the Document
                oXMLDom.Save(sXMLFileWithPath);
                bReturnValue = true;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }

        public bool setValue(string fieldname, byte[] value)
        {
            bool bReturnValue;
            try
            {   // Strip any spaces from the fieldname -> "Spaces can't be in fieldnames"
                fieldname = fieldname.Replace(" ", "_");
                XmlNode xn = null;
                // Find the Field Name and set it
                foreach (XmlNode child in oSettings.ChildNodes)
                {
                    if (child.Name == fieldname)
                    {
                        child.FirstChild.Value = Convert.ToBase64String(value); xn = child; break;
                    }
                    else
                    {
                        xn = null;
                    }
                }
                // If the field was not set, add a new field to the end
                if (xn == null)
                {   //Create an XmlElement
                    string strNode = "<" + fieldname + "><![CDATA[" + Convert.ToBase64String(value) + "]]></" + fieldname + ">";
                    XmlDocumentFragment xdon = oXMLDom.CreateDocumentFragment();
                    xdon.InnerXml = strNode;
                    //Add the Node
                    oSettings.AppendChild(xdon);
                }
                //Save the Document
                oXMLDom.Save(sXMLFileWithPath);
                bReturnValue = true;
            }
            catch (Exception ex)
            {
                sLastErrorMessage = ex.Message;
                bError = true;
                bReturnValue = false;
            }
            return bReturnValue;
        }
        #region Private Members
        string sLastErrorMessage;
        bool bError;
        XmlDocument oXMLDom;
        string sXMLFileWithPath;
        XmlNode oSettings;
        #endregion
    }
}

/*
 * Adds a new version of the active Word document to a card that already exists. fnLocateCard
 * checks an ID against [in letters], [out letters] and [out letters nail] and enables the matching
 * option buttons on modExplorer.frMain. fnOpStatus keeps the add button in step with the chosen
 * option. fnAddToExistingCard finds the card's library folder through fnFindDocLib and saves the
 * document there. The first save takes the card's plain file name; later saves get a T<n> suffix
 * one above the highest on disk and are recorded with modAddToCyraNia.subAddVersion.
 */
#pragma warning disable 1591

namespace WordConnector
{
    using System;
    using System.Data.SqlClient;
    using System.IO;
    using System.Windows.Forms;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using Document = Microsoft.Office.Interop.Word.Document;
    internal sealed class modAddToExistingDoc
    {
        /// <summary>
        /// Each table's option button is enabled only when fnLookup returns something other than
        /// "NA". All three options are unchecked at the end, so the user must pick one again. The
        /// add button is disabled on entry and is re-enabled only through fnOpStatus.
        /// </summary>
        public static bool fnLocateCard(string CardID)
        {
            bool functionReturnValue = default(bool);
            try
            {
                // Quotes are doubled because every lookup below places the ID inside a quoted SQL
                // literal.
                CardID = Strings.Replace(CardID, "'", "''", 1, -1, CompareMethod.Binary);
                modExplorer.frMain.btAddToExistinCard.Enabled = false;
                string strSubject = modExplorer.fnLookup("subject", "[in letters]", "ID = '" + CardID + "'");
                if (Operators.CompareString(strSubject, "NA", false) == 0)
                {
                    modExplorer.frMain.opIn.Enabled = false;
                    modExplorer.frMain.lblInFolder.Text = "";
                    modExplorer.frMain.lblInSubject.Text = "";
                }
                else
                {
                    modExplorer.frMain.lblInSubject.Text = strSubject;
                    // For [in letters] the folder label shows the [file] column; the two outgoing
                    // tables show their project column instead.
                    modExplorer.frMain.lblInFolder.Text = modExplorer.fnLookup("[file]", "[in letters]", "ID = '" + CardID + "'");
                    modExplorer.frMain.opIn.Enabled = true;
                }
                strSubject = modExplorer.fnLookup("reference", "[out letters]", "ID = '" + CardID + "'");
                if (Operators.CompareString(strSubject, "NA", false) == 0)
                {
                    modExplorer.frMain.opOut.Enabled = false;
                    modExplorer.frMain.lblOutFolder.Text = "";
                    modExplorer.frMain.lblOutSubject.Text = "";
                }
                else
                {
                    modExplorer.frMain.lblOutSubject.Text = strSubject;
                    modExplorer.frMain.lblOutFolder.Text = modExplorer.fnLookup("project", "[out letters]", "ID = '" + CardID + "'");
                    modExplorer.frMain.opOut.Enabled = true;
                }
                strSubject = modExplorer.fnLookup("reference", "[out letters nail]", "ID = '" + CardID + "'");
                if (Operators.CompareString(strSubject, "NA", false) == 0)
                {
                    modExplorer.frMain.opInternal.Enabled = false;
                    modExplorer.frMain.lblInternalFolder.Text = "";
                    modExplorer.frMain.lblInternalSubject.Text = "";
                }
                else
                {
                    modExplorer.frMain.lblInternalSubject.Text = strSubject;
                    modExplorer.frMain.lblInternalFolder.Text = modExplorer.fnLookup("project", "[out letters nail]", "ID = '" + CardID + "'");
                    modExplorer.frMain.opInternal.Enabled = true;
                }
                modExplorer.frMain.opOut.Checked = false;
                modExplorer.frMain.opIn.Checked = false;
                modExplorer.frMain.opInternal.Checked = false;
            }
            catch (Exception e)
            {
                ProjectData.SetProjectError(e);
                MessageBox.Show(e.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// A checked option turns red and enables the add button; an unchecked one turns black with
        /// blue labels and leaves the button as it was. Either way, an empty label disables the
        /// button, so the button stays on only for a checked option whose two labels are filled.
        /// The two tests are joined with the non-short-circuit |, and the method always returns
        /// null.
        /// </summary>
        public static object fnOpStatus(RadioButton R, System.Windows.Forms.Label L1, System.Windows.Forms.Label L2)
        {
            if (R.Checked)
            {
                R.ForeColor = System.Drawing.Color.Red;
                L1.ForeColor = System.Drawing.Color.Red;
                L2.ForeColor = System.Drawing.Color.Red;
                modExplorer.frMain.btAddToExistinCard.Enabled = true;
            }
            else
            {
                R.ForeColor = System.Drawing.Color.Black;
                L1.ForeColor = System.Drawing.Color.Blue;
                L2.ForeColor = System.Drawing.Color.Blue;
            }
            if (Operators.CompareString(L1.Text, "", false) == 0 | Operators.CompareString(L2.Text, "", false) == 0)
            {
                modExplorer.frMain.btAddToExistinCard.Enabled = false;
            }
            object functionReturnValue = null;
            return functionReturnValue;
        }

        /// <summary>
        /// Maps card type 4, 2 or 1 to its table, reads that row's LibCode and returns the
        /// library's FullPath from objDocLibCollection. Any exception shows a message and returns
        /// "-".
        /// </summary>
        public static string fnFindDocLib(string ID, int CardType)
        {
            string functionReturnValue;
            string strLibCode = default(string);
            try
            {
                string quotedID = "'" + Strings.Replace(ID, "'", "''", 1, -1, CompareMethod.Binary) + "'";
                switch (CardType)
                {
                    case 4:
                        strLibCode = modExplorer.fnLookup("LibCode", "[out letters nail]", "id=" + quotedID);
                        break;
                    case 2:
                        strLibCode = modExplorer.fnLookup("LibCode", "[out letters]", "id=" + quotedID);
                        break;
                    case 1:
                        strLibCode = modExplorer.fnLookup("LibCode", "[in letters]", "id=" + quotedID);
                        break;
                }
                functionReturnValue = modExplorer.objDocLibCollection[strLibCode].FullPath;
            }
            catch (Exception e)
            {
                ProjectData.SetProjectError(e);
                MessageBox.Show(e.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                functionReturnValue = "-";
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Saves the active document into the card's library folder. It returns "INT", "OUT" or
        /// "IN" for types 4, 2 and 1, or null after an error. The base name is the ID followed by
        /// M, R or RR.
        /// </summary>
        public static string fnAddToExistingCard(string cardID, int CardType)
        {
            SqlConnection conn = new SqlConnection(modExplorer.connStr);
            string functionReturnValue = default(string), version = default(string), cDocLib, fileName;
            int Ext2;
            string IncVer;
            string tPath;
            int vLoc;
            string filePath;
            object saveName;
            int currVerNumber;
            // Single quotes are removed from the subject before it is used as the version
            // description.
            string strComment = Strings.Replace(modExplorer.frMain.txtSubject.Text, "'", "", 1, -1, CompareMethod.Binary);
            string docType = default(string);
            try
            {
                cDocLib = fnFindDocLib(cardID, CardType);
                switch (CardType)
                {
                    case 4:
                        docType = "M";
                        version = "INT";
                        break;
                    case 2:
                        docType = "R";
                        version = "OUT";
                        break;
                    case 1:
                        docType = "RR";
                        version = "IN";
                        break;
                }
                // For example, library C:\Lib, card 57 and type 2 give C:\Lib\57R, and Word adds
                // the extension when saving.
                tPath = cDocLib + @"\" + cardID + docType;
                conn.Open();
                fileName = Microsoft.VisualBasic.FileSystem.Dir(tPath + @".*", FileAttribute.Normal);
                filePath = cDocLib + @"\" + fileName;
                // When no file with the base name exists yet, this is the first save: it uses the
                // plain name and writes no version row.
                if (Operators.CompareString(fileName, "", false) == 0)
                {
                    Document TheDoc = modOffice.objDoc;
                    saveName = tPath;
                    TheDoc.SaveAs2(ref saveName);
                    tPath = Conversions.ToString(saveName);
                    IncVer = Path.GetExtension(Microsoft.VisualBasic.FileSystem.Dir(tPath + @".*", FileAttribute.Normal));
                    if (modExplorer.frMain.chkAddToTask.Checked)
                    {
                        modAddToCyraNia.fnAddToOutlookTasks(tPath + IncVer);
                    }
                }
                else
                {
                    // Otherwise look for versioned copies named <base>T<n>.*; if there are none,
                    // the new copy becomes version 1.
                    fileName = Microsoft.VisualBasic.FileSystem.Dir(cDocLib + @"\" + cardID + docType + @"T*.*", FileAttribute.Normal);
                    if (Operators.CompareString(fileName, "", false) == 0)
                    {
                        Document TheDoc = modOffice.objDoc;
                        saveName = tPath + "T" + Conversions.ToString(1);
                        TheDoc.SaveAs2(ref saveName);
                        IncVer = Path.GetExtension(Microsoft.VisualBasic.FileSystem.Dir(tPath + "T" + Conversions.ToString(1) + ".*", FileAttribute.Normal));
                        if (modExplorer.frMain.chkAddToTask.Checked)
                        {
                            modAddToCyraNia.fnAddToOutlookTasks(tPath + "T" + Conversions.ToString(1) + IncVer);
                        }
                        modAddToCyraNia.subAddVersion(cardID + docType + "T" + Conversions.ToString(1) + IncVer, strComment, conn);
                    }
                    else
                    {
                        // The version number is read after the first "T" in the name, and Val
                        // stops at the first non-digit, so "57RT3.docx" gives 3. The loop calls
                        // Dir() for each further match and keeps the largest number. The empty
                        // name Dir returns at the end gives 0, which cannot lower that maximum.
                        vLoc = Strings.InStr(fileName, "T", CompareMethod.Binary);
                        Ext2 = checked((int)Math.Round(Conversion.Val(Strings.Mid(fileName, vLoc + 1))));
                        currVerNumber = Ext2;
                        while (!(Operators.CompareString(fileName, "", false) == 0))
                        {
                            fileName = Microsoft.VisualBasic.FileSystem.Dir();
                            vLoc = Strings.InStr(fileName, "T", CompareMethod.Binary);
                            Ext2 = checked((int)Math.Round(Conversion.Val(Strings.Mid(fileName, vLoc + 1))));
                            if (Ext2 > currVerNumber)
                            {
                                currVerNumber = Ext2;
                            }
                        }
                        Document TheDoc = modOffice.objDoc;
                        // The next version is the highest found plus one; for example, T1 and T3
                        // on disk give T4.
                        saveName = tPath + "T" + Conversions.ToString(checked(currVerNumber + 1));
                        TheDoc.SaveAs2(ref saveName);
                        IncVer = Path.GetExtension(Microsoft.VisualBasic.FileSystem.Dir(tPath + "T" + Conversions.ToString(checked(currVerNumber + 1)) + ".*", FileAttribute.Normal));
                        if (modExplorer.frMain.chkAddToTask.Checked)
                        {
                            modAddToCyraNia.fnAddToOutlookTasks(tPath + "T" + Conversions.ToString(checked(currVerNumber + 1)) + IncVer);
                        }
                        modAddToCyraNia.subAddVersion(cardID + docType + "T" + Conversions.ToString(checked(currVerNumber + 1)) + IncVer, strComment, conn);
                    }
                }
                conn.Close();
                conn.Open();
                // The trace entry records the path found before saving, which in the first-save
                // case is just the folder followed by a backslash. A non-numeric cardID makes
                // ToInteger throw, and that error is shown by the catch below.
                modExplorer.fnAddToTraceLog(conn, 2, Conversions.ToInteger(cardID), CardType, "", filePath);
                conn.Close();
                functionReturnValue = version;
            }
            catch (Exception e)
            {
                ProjectData.SetProjectError(e);
                MessageBox.Show(e.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }
    }
}
#pragma warning restore 1591

/*
 * Creates a new card for the active Word document. fnCreateNewCard opens one SqlConnection and
 * inserts the row through fnCreateCard. It then saves the document into the library folder with
 * fnAddMail and runs the keyword, permission, folder and trace-log steps, all on that open
 * connection with the new ID. Most inputs come straight from controls on modExplorer.frMain, and
 * the document saved is modOffice.objDoc, so the form must be filled and a document assigned
 * first. DocType 4 writes to [out letters nail], 2 writes to [out letters], and any other value
 * inserts nothing. Failures are shown in a message box and reported as ID 0.
 */
#pragma warning disable 1591

namespace WordConnector
{
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.IO;
    using System.Windows.Forms;
    using Microsoft.Office.Interop.Word;
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using WordConnector.My;
    internal sealed partial class modAddToCyraNia
    {
        /// <summary>
        /// Returns the new card ID, or 0 when creation fails or DocType is neither 2 nor 4. The
        /// follow-up steps run only for a non-zero ID and in this order, because several of them
        /// need that ID, and the trace log and task step need the saved path returned by fnAddMail.
        /// </summary>
        public static int fnCreateNewCard(int DocType, string strConnectionString)
        {
            int functionReturnValue;
            SqlConnection conn = new SqlConnection(strConnectionString);
            // The wait cursor is put back in the finally block, so it resets whether the steps
            // succeed or throw.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                conn.Open();
                int CardID = fnCreateCard(DocType, conn);
                if (CardID != 0)
                {
                    // The file suffix is chosen by modExplorer.MailType, not by DocType. The
                    // returned path already carries the extension Word gave the saved file.
                    string MailPath = modAddToCyraNia.fnAddMail(CardID, modExplorer.MailType, conn);
                    modAddToCyraNia.fnAddKeywords(conn, CardID, DocType);
                    modKeywords.subAddParsedKeywords(CardID, DocType, modKeywords.fnParseKeywords(CardID, DocType));
                    modAddToCyraNia.fnDocPermissionsSharedFoldersCard(conn, CardID, DocType);
                    modAddToCyraNia.fnAddUsersPermissions(conn, CardID, DocType);
                    modAddToCyraNia.fnAddToMyKeywords(conn);
                    modFolders.fnAddMoreFolders(conn, CardID, DocType);
                    // The trace entry uses the path of the file just saved, which is also what the
                    // optional task step below receives.
                    modExplorer.fnAddToTraceLog(conn, 2, CardID, DocType, "", MailPath);
                    if (modExplorer.frMain.chkAddToTask.Checked)
                    {
                        modAddToCyraNia.fnAddToOutlookTasks(MailPath);
                    }
                }
                conn.Close();
                functionReturnValue = CardID;
            }
            catch (Exception e)
            {
                // SetProjectError and ClearProjectError keep the Visual Basic Err object in step
                // with the caught exception.
                ProjectData.SetProjectError(e);
                MessageBox.Show(e.Message, "CyraNia", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                functionReturnValue = 0;
                ProjectData.ClearProjectError();
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
            return functionReturnValue;
        }

        public static int fnCreateCard(int DocType, SqlConnection conn)
        {
            int functionReturnValue = 0;
            SqlCommand cmd = new SqlCommand();
            int fileid = 0;
            string @string, updStr, insStr, FileHyperlink, BaseFolderPath, LibCode;
            string RefNumber, SecurityLevel, SectionsID;
            string curDate, senderID;
            try
            {
                string intADID;
                // The date travels as MM/dd/yyyy text in a string parameter, used for both @date
                // and @CreatedOnDate.
                curDate = Strings.Format(DateAndTime.Now, @"MM/dd/yyyy");
                RefNumber = modExplorer.frMain.txtSubject.Text;
                BaseFolderPath = @modExplorer.frMain.txtFolder.Text;
                FileHyperlink = @modExplorer.frMain.txtFolder.Text;
                DocLib libName = modExplorer.objDocLibCollection.get_LibName(modExplorer.frMain.cmbDocLib.Text);
                LibCode = libName.Code;
                SectionsID = Conversions.ToString(modExplorer.SectionID);
                curDate = Strings.Format(DateAndTime.Now, @"MM/dd/yyyy");
                string compEx = MyProject.Computer.Name;
                // Single quotes in the folder text are doubled because the name is placed inside a
                // quoted SQL literal.
                @string = (("SELECT FileID FROM [files] WHERE FileName='" + Strings.Replace(modExplorer.frMain.txtFolder.Text, "'", @"''", 1, -1, CompareMethod.Binary)) + "'");
                string theFileID = modExplorer.fnFind(@string, "FileID");
                // fnFind answers "NA" when no [files] row matches, and that case is stored as
                // FolderID 0.
                if (Operators.CompareString(theFileID, "NA", false) == 0)
                {
                    theFileID = Conversions.ToString(0);
                }
                // The selected writer's user ID fills both the Writer and the createdBy columns.
                UserAccount instance5 = modExplorer.objUserAccounts.get_UserFullName(modExplorer.frMain.cmbWriter.Text);
                senderID = instance5.ID;
                intADID = senderID;
                switch (DocType)
                {
                    case 4:
                        SecurityLevel = Interaction.GetSetting("cyrania14", "defaults", "ClassificationInt", "NA");
                        // Header and template are fixed at 1. CodeType is the DocType number
                        // itself, concatenated into the SQL text.
                        insStr = @"INSERT INTO [out letters nail] ([date], Classification, Reference, Writer, [File], project, header, template, LibCode, section, createdBy, CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " + 
                            " VALUES (@date, @Classification, @Reference, @Writer, @File, @project,  1,1, @LibCode, @section, @createdBy, @CreatedOnDate, @CreatedOnComputer, @FolderID," + DocType.ToString() + " ); " +
                            "SELECT ID FROM  [out letters nail] WHERE ID=@@IDENTITY";
                        cmd = new SqlCommand(insStr, conn);
                        // At this point @File and @project both hold the raw folder text; @File is
                        // overwritten by the UPDATE below once the ID is known.
                        subAddCardParameters(cmd, curDate, SecurityLevel, RefNumber, senderID, BaseFolderPath, FileHyperlink, LibCode, SectionsID, intADID, curDate, compEx, theFileID);
                        fileid = Conversions.ToInteger(cmd.ExecuteScalar());
                        FileHyperlink = modExplorer.frMain.txtFolder.Text + " / " + fileid.ToString();
                        updStr = @" UPDATE [out letters nail] SET [file] = @file WHERE ID=" + fileid.ToString();
                        cmd = new SqlCommand(updStr, conn);
                        cmd.Parameters.AddWithValue("@file", FileHyperlink);
                        cmd.ExecuteNonQuery();
                        break;
                    case 2:
                        // Same flow as type 4, but against [out letters] with its own
                        // classification default, followed by one addressee row.
                        SecurityLevel = Interaction.GetSetting("cyrania14", "defaults", "ClassificationOut", "NA");
                        insStr = @"INSERT INTO [out letters] ([date], Classification, Reference, Writer, [File], project, header, template, LibCode, section, createdBy, CreatedOnDate, CreatedOnComputer, FolderID,CodeType) " + 
                            " VALUES (@date, @Classification, @Reference, @Writer, @File, @project,  1,1, @LibCode, @section, @createdBy, @CreatedOnDate, @CreatedOnComputer, @FolderID," + DocType.ToString() + " ); " +
                            "SELECT ID FROM  [out letters] WHERE ID=@@IDENTITY";
                        cmd = new SqlCommand(insStr, conn);
                        subAddCardParameters(cmd, curDate, SecurityLevel, RefNumber, senderID, BaseFolderPath, FileHyperlink, LibCode, SectionsID, intADID, curDate, compEx, theFileID);
                        fileid = Conversions.ToInteger(cmd.ExecuteScalar());
                        FileHyperlink = modExplorer.frMain.txtFolder.Text + " / " + fileid.ToString();
                        updStr = @" UPDATE [out letters] SET [file] = @file WHERE ID=" + fileid.ToString();
                        cmd = new SqlCommand(updStr, conn);
                        cmd.Parameters.AddWithValue("@file", FileHyperlink);
                        cmd.ExecuteNonQuery();
                        // The addressee row is keyed by the new letter ID, so it can only be
                        // written after the insert has returned that ID.
                        modAddToCyraNia.subAddAddresseToOut(fileid, conn);
                        break;
                }
                functionReturnValue = fileid;
            }
            catch (Exception e)
            {
                ProjectData.SetProjectError(e);
                MessageBox.Show(e.Message, "fnCreateCard", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                functionReturnValue = 0;
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Binds twelve parameters by position: the i-th name takes the i-th value, so both arrays
        /// must stay in the same order. Null values are sent as empty strings, because a parameter
        /// whose Value is null is not sent as SQL NULL.
        /// </summary>
        private static void subAddCardParameters(SqlCommand cmd, string curDate, string SecurityLevel, string RefNumber, string senderID, string BaseFolderPath, string FileHyperlink, string LibCode, string SectionsID, string createdBy, string createdOnDate, string compEx, string theFileID)
        {
            string[] names = new string[] { "@date", "@Classification", "@Reference", "@Writer", "@File", "@project", "@LibCode", "@section", "@createdBy", "@CreatedOnDate", "@CreatedOnComputer", "@FolderID" };
            string[] values = new string[] { curDate, SecurityLevel, RefNumber, senderID, BaseFolderPath, FileHyperlink, LibCode, SectionsID, createdBy, createdOnDate, compEx, theFileID };
            for (int i = 0; i < names.Length; i++)
            {
                cmd.Parameters.AddWithValue(names[i], values[i] ?? string.Empty);
            }
        }

        /// <summary>
        /// Saves the active document as &lt;library path&gt;\&lt;CardID&gt;&lt;suffix&gt;, where
        /// the suffix is M for type 4, R for type 2 and nothing otherwise. It returns the full path
        /// with the extension Word chose; for example, library C:\Lib and card 57 of type 2 give
        /// C:\Lib\57R plus that extension.
        /// </summary>
        public static string fnAddMail(int CardID, int DocType, SqlConnection conn)
        {
            string functionReturnValue = null;
            // Format the destination path
            DocLib SaveToFolderColl = modExplorer.objDocLibCollection.get_LibName(modExplorer.frMain.cmbDocLib.Text);
            string fPath = SaveToFolderColl.FullPath;
            string Destpath = fPath + @"\" + CardID.ToString();
            switch (DocType)
            {
                case 4:
                    {
                        Destpath = Destpath + @"M";
                        break;
                    }

                case 2:
                    {
                        Destpath = Destpath + @"R";
                        break;
                    }
            }
            Document TheDoc = modOffice.objDoc;
            object saveName = Destpath;
            // SaveAs2 receives no file format, so Word decides the extension. The name is read
            // back from the ref argument.
            TheDoc.SaveAs2(ref saveName);
            Destpath = Conversions.ToString(saveName);
            // Dir with a wildcard locates the saved file to learn its extension. If several files
            // share the base name, the first match Dir returns is used.
            string mailExt = Path.GetExtension(Microsoft.VisualBasic.FileSystem.Dir(Destpath + @".*", FileAttribute.Normal));
            Destpath = Destpath + mailExt;
            functionReturnValue = Destpath;
            return functionReturnValue;
        }

        /// <summary>
        /// Inserts one tbDocKeywords row for each entry in the form's keyword list, looking up each
        /// text in modExplorer.objKeywords to get its ID. An error shows a message and stops the
        /// loop at that item, and rows inserted before it remain.
        /// </summary>
        public static bool fnAddKeywords(SqlConnection conn, int intCardID, int DocType)
        {
            bool functionReturnValue = default(bool);
            SqlCommand cmd = new SqlCommand();
            string strKeyword, strStatement;
            int intKeywordID, i;
            try
            {
                i = 0;
                int loopTo = modExplorer.frMain.lstDocKeywords.Items.Count - 1;
                for (i = 0; i <= loopTo; i++)
                {
                    strKeyword = Conversions.ToString(modExplorer.frMain.lstDocKeywords.Items[i]);
                    KeyWord keyword = modExplorer.objKeywords[strKeyword];
                    intKeywordID = keyword.ID;
                    strStatement = "INSERT INTO tbDocKeywords(DocID,DocKeywordID,DocType) VALUES(" + intCardID.ToString() + "," + intKeywordID.ToString() + "," + DocType.ToString() + ")";
                    cmd = new SqlCommand(strStatement, conn);
                    cmd.ExecuteScalar();
                }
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
        /// Runs spDocPermissionsSharedFoldersCard for the card. Errors are shown in a message box
        /// rather than passed on, and the return value is always null.
        /// </summary>
        public static object fnDocPermissionsSharedFoldersCard(SqlConnection conn, int ID, int CodeType)
        {
            object functionReturnValue = null;
            SqlCommand cmd;
            SqlParameter parm1, parm2, with_1, with_2;
            try
            {
                cmd = new SqlCommand();
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.CommandText = "spDocPermissionsSharedFoldersCard";
                cmd.Connection = conn;
                parm1 = new SqlParameter();
                with_1 = parm1;
                with_1.ParameterName = "@DocID";
                with_1.SqlDbType = SqlDbType.Int;
                with_1.Direction = ParameterDirection.Input;
                with_1.Value = ID;
                cmd.Parameters.Add(parm1);
                parm2 = new SqlParameter();
                with_2 = parm2;
                with_2.ParameterName = "@DocType";
                // The type is sent as TinyInt, so CodeType has to fit in 0 to 255.
                with_2.SqlDbType = SqlDbType.TinyInt;
                with_2.Direction = ParameterDirection.Input;
                with_2.Value = CodeType;
                cmd.Parameters.Add(parm2);
                cmd.ExecuteScalar();
            }
            catch (Exception e)
            {
                ProjectData.SetProjectError(e);
                MessageBox.Show(e.Message, "fnDocPermissionsSharedFoldersCard", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                ProjectData.ClearProjectError();
            }
            return functionReturnValue;
        }

        /// <summary>
        /// Stores the trimmed recipient name, e-mail and address for an [out letters] card. There
        /// is no catch here, so a failure reaches fnCreateCard, which shows it and returns 0 even
        /// though the letter row already exists.
        /// </summary>
        private static void subAddAddresseToOut(int CardID, SqlConnection conn)
        {
            string fullname, email, address, strStatement;
            SqlCommand cmd = new SqlCommand();
            fullname = Strings.Trim(modExplorer.frMain.txtFullName.Text);
            email = Strings.Trim(modExplorer.frMain.txtEmail.Text);
            address = Strings.Trim(modExplorer.frMain.txtAddress.Text);
            strStatement = "INSERT INTO [addressee](LetterID,Addressee,email,FullAddress) " + "VALUES (" + CardID.ToString() + ",@fullname,@email,@address)";
            cmd = new SqlCommand(strStatement, conn);
            cmd.Parameters.AddWithValue("@fullname", fullname);
            cmd.Parameters.AddWithValue("@email", email);
            cmd.Parameters.AddWithValue("@address", address);
            cmd.ExecuteNonQuery();
        }

        /// <summary>
        /// Adds one tbDocVersions row for a saved file name. Single quotes are stripped from the
        /// description and an empty result becomes "NA"; for example, "''" becomes "" and is then
        /// stored as "NA".
        /// </summary>
        public static void subAddVersion(string TargetName, string Description, SqlConnection conn)
        {
            SqlCommand cmd = new SqlCommand();
            Description = Strings.Replace(Description, "'", "", 1, -1, CompareMethod.Binary);
            if (Operators.CompareString(Description, string.Empty, false) == 0)
            {
                Description = "NA";
            }
            string strStatement = @"INSERT INTO [tbDocVersions](DocName,VerDescription) VALUES (@DocName,@VerDescription)";
            cmd = new SqlCommand(strStatement, conn);
            cmd.Parameters.AddWithValue("@DocName", TargetName ?? string.Empty);
            cmd.Parameters.AddWithValue("@VerDescription", Description ?? string.Empty);
            cmd.ExecuteNonQuery();
        }
    }
}

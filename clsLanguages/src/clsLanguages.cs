/*
 * Loads localized texts from a Lang.ini file into a dictionary and writes them onto a Windows
 * Forms window and its nested controls. InitMessages picks a language section by number, finds the
 * ini file, and fills m_Dict with uppercase keys. It also re-arms the not-found log, so it has to
 * run before LoadFormStrings. LoadFormStrings then walks the control tree recursively through
 * ScanControls, building a dotted key for each control and replacing its text when the key exists.
 * Controls without a matching key are appended to NoLangDes.txt by WriteControlsNotFound, and
 * every failure is passed to LibErrorLoggerNet2 rather than thrown.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace clsLanguages
{
    /// <summary>
    /// One instance holds the texts of one language at a time: each InitMessages call replaces
    /// m_Dict only when the requested section is found, and LoadFormStrings can then be called for
    /// any number of forms.
    /// </summary>
    public class clsLanguages
    {
        // CONST -------------------
        const string SECT_LANGUAGES = "LANGUAGES";

        const string KEY_NUMBER = "Number";

        const string KEY_LANGUAGExx = "Language_";
        // ---------------------------

        public Dictionary<string, string> m_Dict;    // Contiene i testi dei messaggi

        private int m_intCurrentLanguegeID;    // NumLingua attualmente utilizzata x il corrente Cliente - in questo caso sempre 1
        private int m_intNumLanguages; // Num di lingue

        /// <summary>
        /// Full path of the ini file actually opened: the common application data copy when it
        /// exists, otherwise the one beside the executable.
        /// </summary>
        private string m_strFileName; // Nome del file delle lingue (con percorso)

        /// <summary>
        /// Set by InitMessages; while false, WriteControlsNotFound does nothing, so scanning before
        /// any InitMessages call records no missing keys.
        /// </summary>
        private bool blnMemoNotFound;
        /// <summary>
        /// Ensures NoLangDes.txt is deleted only on the first missing key after each InitMessages
        /// call, so later misses append to a fresh file instead of the previous run's list.
        /// </summary>
        private bool blnPrecLogDeleted;

        // inizializzazione
        public clsLanguages()
        {
            // The dictionary starts empty, so ScanControls finds no keys and leaves every text
            // unchanged until InitMessages has loaded a section.
            m_Dict = new Dictionary<string, string>();
        }



        // Load Form Controls text from file
        public void LoadFormStrings(ref Form objFrm)
        {
            // The scan starts at level 0 with an empty container path, which makes objFrm the
            // level-1 root whose key is just its Name. The parameter is passed by ref but is never
            // reassigned here.
            try
            {
                ScanControls(objFrm, 0, "");
            }
            catch (Exception Err)
            {
                string strErrorWhere;
                strErrorWhere = Err.Message + "- clsLanguages : LoadFormStrings - ScanControls call";
                string strNull;
                strNull = "";
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
            }
        }

        // Scan all windows container controls i and load strings.
        private void ScanControls(Control objControl, int iLevel, string WinControlContainer)
        {
            // Holds the short runtime class name, which drives both switches below. It stays empty
            // if the failure happens before it is assigned.
            string sType;
            sType = "";
            try
            {
                // The level is incremented on entry, so the root is level 1 and each child is one
                // deeper than its container. The increment changes only this call's copy.
                iLevel += 1;
                // First control name
                string KeyName;
                // The key is the container path plus the control's own Name, for example
                // "frmMain.grpData.btnOk". Because strings are passed by value, a path extended
                // inside this call is seen only by this control's children, never by its siblings.
                KeyName = objControl.Name;
                if ((WinControlContainer ?? "") != (string.Empty ?? ""))
                    KeyName = WinControlContainer + "." + KeyName;
                // Find the control type by his name
                sType = Information.TypeName(objControl);
                // Form changes --------------------
                if (iLevel == 1)    // Form name
                {
                    // The root is treated as a form whatever its real type. Its key is the
                    // uppercased Name (for example "FRMMAIN"), and the title becomes the
                    // dictionary value followed directly by Application.ProductVersion, so any
                    // separator must be part of the ini text.
                    sType = "Form";
                    string FormName;
                    FormName = KeyName.ToUpper();
                    // cerca form name nel dictionary
                    if (m_Dict.ContainsKey(FormName))
                    {
                        objControl.Text = m_Dict[FormName] + Application.ProductVersion;
                    }
                }
                // ---------------------------------
                switch (sType ?? "")
                {
                    // Matching uses the exact class name from Information.TypeName, so a subclass
                    // of one of these controls falls through unchanged. TabPage and GroupBox
                    // appear here for their own caption and again below so that their children are
                    // scanned.
                    case "Label":
                    case "LinkLabel":
                    case "RadioButton":
                    case "CheckBox":
                    case "Button":
                    case "TextBox":
                    case "TabPage":
                    case "GroupBox":
                        {
                            // Cerca il testo del control e lo aggiorna
                            string MenuValue;
                            // Lookup keys are uppercased because InitMessages stores every ini key
                            // in uppercase, which makes matching case-insensitive for both the
                            // control path and the ini entry.
                            MenuValue = KeyName.ToUpper();
                            if (m_Dict.ContainsKey(MenuValue))
                            {
                                objControl.Text = m_Dict[MenuValue];
                            }
                            else
                            {
                                // The unmatched control is recorded with its original-case path
                                // and its current text, giving a ready ini line such as
                                // "frmMain.btnOk=OK".
                                WriteControlsNotFound(KeyName, objControl.Text);
                            }

                            break;
                        }
                }

                // Set contols larger or equal than current Id Language
                switch (sType ?? "")
                {
                    case "Form":
                    case "TabControl":
                    case "TabPage":
                    case "Panel":
                    case "GroupBox":
                    case "SplitContainer":
                    case "TableLayoutPanel":
                    case "ToolStrip":
                    case "SplitterPanel":
                    case "StatusStrip":
                        {
                            // Recursion stops below level 10. Controls at level 10 still get their
                            // own text replaced, but a container at that depth does not descend
                            // into its children.
                            if (iLevel < 10)
                            {
                                // The dot is added only when a path already exists, so the root
                                // form's children start with "FORMNAME." and never with a leading
                                // dot.
                                if ((WinControlContainer ?? "") != (string.Empty ?? ""))
                                    WinControlContainer += ".";
                                if ((sType ?? "") == "SplitterPanel")
                                {
                                    // Both panels of a SplitContainer contribute the same "Panel"
                                    // segment instead of their names. A button in either panel is
                                    // therefore keyed like "frmMain.split1.Panel.btnOk", and
                                    // same-named children of the two panels share one key.
                                    WinControlContainer += "Panel";
                                }
                                else
                                {
                                    WinControlContainer += objControl.Name;
                                }
                                // SCAN recursively all children
                                for (int i = 0, loopTo = objControl.Controls.Count - 1; i <= loopTo; i++)
                                {
                                    // Each child is scanned with this container's extended path.
                                    // An exception inside a child is caught by that child's own
                                    // outer handler, so the remaining siblings are still
                                    // processed.
                                    Control objChild = objControl.Controls[i];
                                    ScanControls(objChild, iLevel, WinControlContainer);
                                }
                            }

                            break;
                        }
                    case "DataGridView":
                        {
                            try
                            {
                                // Grid columns are keyed by position, not by name, and the grid's
                                // own children are not scanned.
                                var grdGriglia = (DataGridView)objControl;
                                if ((WinControlContainer ?? "") != (string.Empty ?? ""))
                                    WinControlContainer += ".";
                                WinControlContainer += objControl.Name;
                                // SCAN recursively all Headers
                                for (int i = 0, loopTo1 = grdGriglia.ColumnCount - 1; i <= loopTo1; i++)
                                {
                                    string MenuValue;
                                    // With a grid "grdData" on form "frmMain", column 2 is looked
                                    // up as "FRMMAIN.GRDDATA.2". A missing header key leaves the
                                    // header as it is and is not written to the not-found file.
                                    MenuValue = WinControlContainer + "." + i;
                                    MenuValue = MenuValue.ToUpper();
                                    if (m_Dict.ContainsKey(MenuValue))
                                    {
                                        grdGriglia.Columns[i].HeaderText = m_Dict[MenuValue];
                                    }
                                }
                            }
                            catch (Exception Err)
                            {
                                string strErrorWhere;
                                strErrorWhere = Err.Message + "- clsLanguages : ScanControls - DataGridView";
                                string strNull;
                                strNull = "";
                                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                            }

                            break;
                        }
                    case "MenuStrip":
                        {
                            // Gestisce solo i controlli del form
                            try
                            {
                                // Menu items are keyed by their index path below the strip's path,
                                // up to four levels: item, first submenu, second submenu and combo
                                // box entries.
                                var mnuMenu = (MenuStrip)objControl;
                                if ((WinControlContainer ?? "") != (string.Empty ?? ""))
                                    WinControlContainer += ".";
                                WinControlContainer += objControl.Name;
                                // Per ogni item del menu
                                // Per ogni item del Menu
                                for (int i = 0, loopTo2 = mnuMenu.Items.Count - 1; i <= loopTo2; i++)
                                {
                                    string MenuValue;
                                    // Top-level item 0 of strip "mnuMain" on "frmMain" is looked
                                    // up as "FRMMAIN.MNUMAIN.0".
                                    MenuValue = WinControlContainer + "." + i;
                                    MenuValue = MenuValue.ToUpper();
                                    if (m_Dict.ContainsKey(MenuValue))
                                    {
                                        mnuMenu.Items[i].Text = m_Dict[MenuValue];
                                    }
                                    else
                                    {
                                        // A missing top-level item is recorded under the strip's
                                        // own key and text, not the item's index path.
                                        WriteControlsNotFound(KeyName, objControl.Text);
                                    }

                                    // Se sottomenu
                                    try
                                    {
                                        // Se SottoMenu
                                        var PriMenu = (ToolStripMenuItem)mnuMenu.Items[i];
                                        // The cast above throws when a top-level item is not a
                                        // ToolStripMenuItem (for example a separator). The catch
                                        // below logs it and skips only that item's submenus, and
                                        // the loop goes on with the next item.
                                        if (PriMenu.DropDownItems.Count > 0)
                                        {
                                            for (int j = 0, loopTo3 = PriMenu.DropDownItems.Count - 1; j <= loopTo3; j++)
                                            {
                                                // Entry 1 under item 0 gives "FRMMAIN.MNUMAIN.0.1".
                                                // Missing submenu keys are not recorded in the
                                                // not-found file.
                                                MenuValue = WinControlContainer + "." + i + "." + j;
                                                MenuValue = MenuValue.ToUpper();
                                                if (m_Dict.ContainsKey(MenuValue))
                                                {
                                                    PriMenu.DropDownItems[j].Text = m_Dict[MenuValue];
                                                }
                                                // Se Secondo SottoMenu
                                                try
                                                {
                                                    // Se SottoMenu
                                                    if (PriMenu.DropDownItems[j].GetType() == typeof(ToolStripMenuItem))
                                                    {
                                                        // The exact type comparison above means that
                                                        // separators and subclasses of ToolStripMenuItem at
                                                        // this level are labelled but never descended into.
                                                        var SecMenu = (ToolStripMenuItem)PriMenu.DropDownItems[j];
                                                        if (SecMenu.DropDownItems.Count > 0)
                                                        {
                                                            for (int k = 0, loopTo4 = SecMenu.DropDownItems.Count - 1; k <= loopTo4; k++)
                                                            {
                                                                // Third-level entry 2 under 0.1 gives
                                                                // "FRMMAIN.MNUMAIN.0.1.2". Only the items of
                                                                // ToolStripComboBox entries are translated at the
                                                                // next depth.
                                                                MenuValue = WinControlContainer + "." + i + "." + j + "." + k;
                                                                MenuValue = MenuValue.ToUpper();
                                                                if (m_Dict.ContainsKey(MenuValue))
                                                                {
                                                                    SecMenu.DropDownItems[k].Text = m_Dict[MenuValue];
                                                                }
                                                                // se Combobox
                                                                if (SecMenu.DropDownItems[k].GetType() == typeof(ToolStripComboBox))
                                                                {
                                                                    try
                                                                    {
                                                                        // Gestione del Combobox
                                                                        var cboCombo = (ToolStripComboBox)SecMenu.DropDownItems[k];
                                                                        // Combo entries are addressed one level deeper, for
                                                                        // example "FRMMAIN.MNUMAIN.0.1.2.3" for list item 3.
                                                                        if (cboCombo.Items.Count > 0)
                                                                        {
                                                                            for (int l = 0, loopTo5 = cboCombo.Items.Count - 1; l <= loopTo5; l++)
                                                                            {
                                                                                MenuValue = WinControlContainer + "." + i + "." + j + "." + k + "." + l;
                                                                                MenuValue = MenuValue.ToUpper();
                                                                                if (m_Dict.ContainsKey(MenuValue))
                                                                                {
                                                                                    // The list item is replaced by the dictionary string
                                                                                    // itself, so whatever object the item held before is
                                                                                    // lost and later code sees only the translated text.
                                                                                    cboCombo.Items[l] = m_Dict[MenuValue];
                                                                                }
                                                                            }
                                                                        }
                                                                    }
                                                                    catch (Exception Err)
                                                                    {
                                                                        string strErrorWhere;
                                                                        strErrorWhere = Err.Message + "- clsLanguages : ScanControls - MenuStrip - Combobox";
                                                                        string strNull;
                                                                        strNull = "";
                                                                        LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                                                                    }
                                                                }
                                                            }
                                                        }
                                                    }
                                                }
                                                catch (Exception Err)
                                                {
                                                    string strErrorWhere;
                                                    strErrorWhere = Err.Message + "- clsLanguages : ScanControls - MenuStrip - secondo Sottomenu'";
                                                    string strNull;
                                                    strNull = "";
                                                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                                                }
                                            }
                                        }
                                    }
                                    catch (Exception Err)
                                    {
                                        string strErrorWhere;
                                        strErrorWhere = Err.Message + "- clsLanguages : ScanControls - MenuStrip - Sottomenu'";
                                        string strNull;
                                        strNull = "";
                                        LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                                    }
                                }
                            }
                            catch (Exception Err)
                            {
                                string strErrorWhere;
                                strErrorWhere = Err.Message + "- clsLanguages : ScanControls - MenuStrip";
                                string strNull;
                                strNull = "";
                                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                            }

                            break;
                        }
                }
            }
            catch (Exception Err)
            {
                string strErrorWhere;
                // Any failure not caught by an inner handler ends the work for this control and
                // its subtree. The message includes the depth, so the error log shows how far down
                // the tree the scan was.
                strErrorWhere = Err.Message + "- clsLanguages : ScanControls - Error during scanning windows controls. Level=" + Conversions.ToString(iLevel);
                string strNull;
                strNull = "";
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
            }
        }

        // Init from File
        public void InitFromFile(string strFullPathFileName)
        {
            // Non implementato
        }

        // Write Controls not found on file into AppData Directory	
        public void WriteControlsNotFound(string strControlName, string strText)
        {
            // Writing only happens after InitMessages has set the flag. The file lives in the
            // common application data folder under a vendor folder and the product name, and that
            // folder is created when it is missing.
            if (blnMemoNotFound)
            {
                string memoNotFoundFile;
                // Each record has the form "path=text", matching the ini line format that
                // InitMessages parses, so lines can be copied into a language section.
                string strRec = strControlName + "=" + strText;
                string AppDataDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData);
                AppDataDir = Path.Combine(AppDataDir, @"DalveRo\" + Application.ProductName);
                if (!Directory.Exists(AppDataDir))
                {
                    Directory.CreateDirectory(AppDataDir);
                }

                memoNotFoundFile = Path.Combine(AppDataDir, "NoLangDes.txt");
                try
                {
                    if (!blnPrecLogDeleted)
                    {
                        // The flag is set before the delete is attempted, so a failed delete is
                        // logged once and is not retried for every later missing key.
                        blnPrecLogDeleted = true;
                        if (File.Exists(memoNotFoundFile) )
                        {
                            File.Delete(memoNotFoundFile);
                        }
                    }
                }
                catch(Exception Err)
                {
                    string strErrorWhere;
                    strErrorWhere = Err.Message + "- clsLanguages : WriteControlsNotFound - Deleting prec Log File";
                    string strNull;
                    strNull = "";
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                }

                StreamWriter foutput = null;
                try
                {
                    // AppendText creates the file when it does not exist. Each call opens and
                    // closes it for a single line, and a failure to open or write is logged and
                    // the scan continues.
                    foutput = File.AppendText(memoNotFoundFile);
                    foutput.WriteLine(strRec);
                }
                catch (Exception Err)
                {
                    // Gestione errore di inserimento nel file dei testi risalvati
                    string strErrorWhere;
                    strErrorWhere = Err.Message + "- clsLanguages : WriteControlsNotFound - Cannot write to error file '" + memoNotFoundFile + "'";
                    string strNull;
                    strNull = "";
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                }
                finally
                {
                    if (foutput != null)
                    {
                        // Closing in the finally block releases the file even when WriteLine
                        // fails, so the next missing key can append again.
                        foutput.Close();
                    }
                    foutput = null;
                }
            }
        }

        // Function to retrieve Error Messages and Controls values from Ini File
        public void InitMessages(short NumLanguage)
        {
            string strDescrizioneLingua;
            // Init varables
            blnMemoNotFound = true;
            // Re-arming both flags means the first missing key after each language load clears the
            // previous NoLangDes.txt.
            blnPrecLogDeleted = false;

            // The number only selects the ini section name. Values 1 to 7 map to the names below,
            // and 0, negatives and anything above 7 fall back to the English section.
            switch (NumLanguage)
            {
                case 1:
                    {
                        strDescrizioneLingua = "Italiano";
                        break;
                    }

                case 2:
                    {
                        strDescrizioneLingua = "English";
                        break;
                    }

                case 3:
                    {
                        strDescrizioneLingua = "Deutsch";
                        break;
                    }

                case 4:
                    {
                        strDescrizioneLingua = "Français";
                        break;
                    }

                case 5:
                    {
                        strDescrizioneLingua = "Português";
                        break;
                    }

                case 6:
                    {
                        strDescrizioneLingua = "Español";
                        break;
                    }

                case 7:
                    {
                        strDescrizioneLingua = "ΕΛΛΗΝΙΚΑ";
                        break;
                    }

                default:
                    {
                        strDescrizioneLingua = "English";
                        break;
                    }
            }

            // Open language file in Unicode format
            try
            {
                // open Ini File: first from AppData Directory, else from application directory
                string strAppDataDir;
                // The common application data copy takes priority, so an ini placed there
                // overrides the one shipped next to the executable without touching the install
                // folder.
                strAppDataDir = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData);
                strAppDataDir = Path.Combine(strAppDataDir, @"DalveRo\" + Application.ProductName);
                m_strFileName = Path.Combine(strAppDataDir, "Lang.ini");
                if (!File.Exists(m_strFileName))
                {
                    m_strFileName = Path.Combine(Application.StartupPath, "Lang.ini");
                }

                var blnExistFile = false;
                // When neither file exists, the miss is logged and m_Dict keeps whatever an
                // earlier call loaded, or stays empty.
                if (!File.Exists(m_strFileName))
                {
                    string strErrorWhere;
                    strErrorWhere = "clsLanguages : InitMessages - " + m_strFileName + " Language file not found";
                    string strNull;
                    strNull = "";
                    LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                }
                else
                {
                    // The one-argument StreamReader reads UTF-8 by default and switches to UTF-16
                    // when the file starts with a matching byte order mark, so the Greek and
                    // accented section names need one of those encodings.
                    var ObjFileReader = new StreamReader(m_strFileName);
                    string strRiga;
                    try
                    {
                        // The flag is set only once the reader exists, so the finally block closes
                        // it exactly when it was opened.
                        blnExistFile = true;
                        bool blnSectionFound = false;
                        string sKey;
                        string sValue;
                        // find section
                        do
                        {
                            // ReadLine returns null at end of file, which ends the search with
                            // blnSectionFound still false.
                            strRiga = ObjFileReader.ReadLine();
                            if (!string.IsNullOrEmpty(strRiga))
                            {
                                strRiga = strRiga.Trim();
                                // first char is tested for optimize the search
                                if (strRiga.Length >= 3 && Operators.CompareString(Strings.Left(strRiga, 1), "[", false) == 0)
                                {
                                    int idx;
                                    // InStr is 1-based and returns 0 when "]" is missing. For
                                    // "[English]" it returns 9, and Mid(strRiga, 2, 7) yields
                                    // "English". The name comparison is case-sensitive, and text
                                    // after the "]" is ignored.
                                    idx = Strings.InStr(strRiga, "]", CompareMethod.Text);
                                    if (idx > 2 && Operators.CompareString(Strings.Mid(strRiga, 2, idx - 2), strDescrizioneLingua, false) == 0)
                                    {
                                        // The dictionary is cleared only after the section is
                                        // found, so a missing section leaves the earlier language
                                        // loaded.
                                        blnSectionFound = true;
                                        break;
                                    }
                                }
                            }
                        }
                        while (strRiga is object);
                        // if found start loading
                        if (blnSectionFound)
                        {
                            // Clear dictionary
                            m_Dict.Clear();
                            // For all rows
                            while (strRiga is object)
                            {
                                // strRiga is still the non-null section header on entry, so the
                                // loop reads until end of file or until the next section header.
                                strRiga = ObjFileReader.ReadLine();
                                // skip null and blank rows
                                if (!string.IsNullOrEmpty(strRiga))
                                {
                                    // Lines shorter than three characters after trimming are
                                    // skipped, so a line with a one-letter key and a one-letter
                                    // value is never loaded.
                                    strRiga = strRiga.Trim();
                                    // first char is tested for optimize the search
                                    if (strRiga.Length >= 3)
                                    {
                                        // test if we are in another section ([)
                                        if (Operators.CompareString(Strings.Left(strRiga, 1), "[", false) == 0)
                                        {
                                            // A line starting with "[" marks the next section and
                                            // ends loading. Lines starting with ";" are not
                                            // comments here and load like any other "key=value"
                                            // line.
                                            break;
                                        }
                                        // take pos of first '='
                                        int idx;
                                        // The key is everything before the first "=" and is
                                        // uppercased. For "frmMain.btnOk=Ok" idx is 14, giving key
                                        // "FRMMAIN.BTNOK" and value "Ok". Spaces around "=" stay
                                        // in the key and the value, and a line starting with "="
                                        // (idx 1) is skipped.
                                        idx = Strings.InStr(strRiga, "=", CompareMethod.Text);
                                        if (idx > 1)
                                        {
                                            // get key
                                            sKey = Strings.UCase(Strings.Left(strRiga, idx - 1)).ToUpper();
                                            // get value
                                            sValue = string.Empty;
                                            // When "=" is the last character, the key is still
                                            // stored with an empty value, which blanks the
                                            // matching control's text.
                                            if (idx < strRiga.Length)
                                            {
                                                sValue = Strings.Mid(strRiga, idx + 1);
                                            }
                                            // add to dictionary
                                            try
                                            {
                                                // A duplicate key makes Add throw. The error is
                                                // logged, the first value is kept, and loading
                                                // continues with the next line.
                                                m_Dict.Add(sKey, sValue);
                                            }
                                            catch (Exception Err)
                                            {
                                                string strErrorWhere;
                                                strErrorWhere = Err.Message + "- clsLanguages : InitMessages - Error adding language dictionary";
                                                string strNull;
                                                strNull = "";
                                                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        else
                        {
                            // The requested language has no section, so m_Dict is left unchanged,
                            // while the not-found flags were already reset above.
                            string strErrorWhere;
                            strErrorWhere = "clsLanguages : InitMessages - Language not found in language file";
                            string strNull;
                            strNull = "";
                            LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                        }
                    }
                    catch (Exception Err)
                    {
                        string strErrorWhere;
                        strErrorWhere = Err.Message + "- clsLanguages : InitMessages - Error in dictionary loading ...";
                        string strNull;
                        strNull = "";
                        LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
                    }
                    finally
                    {
                        // The reader is closed here on every path, whether loading ended at a
                        // section boundary, at end of file or through an exception.
                        if (blnExistFile)
                        {
                            ObjFileReader.Close();
                        }
                    }
                }
            }
            catch (Exception Err)
            {
                string strErrorWhere;
                // This handler catches failures outside the reading loop, such as resolving the
                // folders or opening the reader, and logs them instead of letting them reach the
                // caller.
                strErrorWhere = Err.Message + "- clsLanguages : InitMessages - Error during text file loading ...";
                string strNull;
                strNull = "";
                LibErrorLoggerNet2.LibErrorLogToDiskNet2.Log(strErrorWhere, true, ref strNull);
            }
        }
    }
}

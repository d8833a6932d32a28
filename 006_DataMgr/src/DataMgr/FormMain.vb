Option Explicit On

Imports System.IO

Imports Telsano
Imports Telsano.Data
Imports Telsano.IO
Imports Telsano.Setting
Imports Telsano.Utility

Namespace DataMgr
''' <summary>
''' Main MDI window of the data manager. AppCommon.SrcFileName holds the open data file; an empty
''' value means no file is open, and that is what drives the title bar and which menus are enabled.
''' The File and Setup actions start by asking AwFormUtility.CloseMdiChildren to close all child
''' windows, and they stop if it returns False. The Edit actions open child windows through
''' showMdiChild.
''' </summary>
Public Class FormMain

#Region "Fields"

    Private _yubinDataFileChecked As Boolean = False

#End Region

#Region "Common"

    ''' <summary>
    ''' Create a new data file.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function createNewDataFile(ByVal fileName As String) As Boolean
        ' Each step's Boolean result goes into boolCount, and the steps keep running after a
        ' failure. The function returns True only if no recorded result was False.
        Dim boolCount As New AwBoolCount
        Dim retBool As Boolean
        Dim dao As New AwDao
        Dim db As AwDbData = _
            New AwDbData(fileName)
        Dim sqlStr As String
        Dim datetimeStr As String
        ' The timestamp is formatted once, so every seeded row gets the same value. It is placed
        ' between # delimiters, which is the Access/Jet SQL syntax for a date literal.
        datetimeStr = GetDateTimeForDB(DateTime.Now)

        ' CreateDatabase must create the file before db.Open can succeed on it. Both results are
        ' counted.
        retBool = dao.CreateDatabase(fileName)
        boolCount.AddValue(retBool)
        retBool = db.Open()
        boolCount.AddValue(retBool)

        ' stmtbl holds one identifying row. getDataFileEnabled checks stm_name and stm_dataver,
        ' and the login and password setup code reads the two password columns.
        sqlStr = "Create Table stmtbl (" & _
                 "stm_name Text(100), " & _
                 "stm_dataver Text(100), " & _
                 "stm_password1 Text(100), " & _
                 "stm_password2 Text(100), " & _
                 "stm_timestamp DateTime " & _
                 ")"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)
        ' itmtbl rows are grouped by itm_id1: '101' holds editors, '200' holds the three item
        ' headings, and '201' to '203' hold the entries of each item. The composite primary key
        ' stops a duplicate id2 within a group.
        sqlStr = "Create Table itmtbl (" & _
                 "itm_id1 Text(5), " & _
                 "itm_id2 Text(5), " & _
                 "itm_name1 Text(100), " & _
                 "itm_name2 Text(100), " & _
                 "itm_sort Text(100), " & _
                 "itm_editor_id Text(5), " & _
                 "itm_timestamp DateTime, " & _
                 "PRIMARY KEY (itm_id1, itm_id2)" & _
                 ")"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)

        ' psntbl is keyed by (psn_id1, psn_id2). The three psn_itmN_id columns are Text(5), the
        ' same width as the itmtbl ids.
        sqlStr = "Create Table psntbl (" & _
                 "psn_id1 Text(5), " & _
                 "psn_id2 Text(5), " & _
                 "psn_name1 Text(50), " & _
                 "psn_name2 Text(50), " & _
                 "psn_zip Text(10), " & _
                 "psn_address1 Text(100), " & _
                 "psn_address2 Text(100), " & _
                 "psn_phone1 Text(20), " & _
                 "psn_phone2 Text(20), " & _
                 "psn_phone3 Text(20), " & _
                 "psn_mail1 Text(100), " & _
                 "psn_mail2 Text(100), " & _
                 "psn_website Text(100), " & _
                 "psn_itm1_id Text(5), " & _
                 "psn_itm2_id Text(5), " & _
                 "psn_itm3_id Text(5), " & _
                 "psn_other LongText, " & _
                 "psn_editor_id Text(5), " & _
                 "psn_timestamp DateTime, " & _
                 "PRIMARY KEY (psn_id1, psn_id2)" & _
                 ")"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)

        ' The INSERT has no column list, so the values must follow the column order: product name,
        ' data version, two empty passwords, then the timestamp. A new file therefore starts with
        ' empty passwords.
        sqlStr = "Insert Into stmtbl " & _
                 "Values ('" & Application.ProductName & "','" & _
                           AppValue.DataVersion & "', '', '', #" & _
                           datetimeStr & "#)"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)

        ' The editor row with id2 '0' and an empty name matches the "0" fallback EditorId that
        ' menuFileOpen uses when no valid editor id is stored.
        sqlStr = "Insert Into itmtbl " & _
                 "Values ('101', '0', '', '', '', '', #" & _
                           datetimeStr & "#)"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)

        ' Seeds 99 editor rows with zero-padded two-character ids. For example, i = 7 gives
        ' itm_id2 "07" and itm_name1 "Editor07". Login accepts only two-character ids besides "0"
        ' because of this format.
        For i As Integer = 1 To 99
            Dim id1 As String = i.ToString("00")
            sqlStr = "Insert Into itmtbl " & _
                     "Values ('101', '" & _
                              id1 & "', 'Editor" & id1 & "', '', '', '', #" & _
                              datetimeStr & "#)"
            retBool = db.Execute(sqlStr, False)
            boolCount.AddValue(retBool)
        Next

        ' The id2 is padded but the name uses the unpadded number, so i = 2 gives itm_id2 "02" and
        ' name "Item2".
        For i As Integer = 1 To 3
            Dim id1 As String = i.ToString("00")
            sqlStr = "Insert Into itmtbl " & _
                     "Values ('200', '" & _
                              id1 & "', 'Item" & i.ToString() & "', '', '', '', #" & _
                              datetimeStr & "#)"
            retBool = db.Execute(sqlStr, False)
            boolCount.AddValue(retBool)
        Next
        ' Each item group '201', '202' and '203' gets a '0' row. The Edit menu opens FormEditItm
        ' with exactly these three group ids.
        sqlStr = "Insert Into itmtbl " & _
                 "Values ('201', '0', '', '', '', '', #" & _
                           datetimeStr & "#)"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)
        sqlStr = "Insert Into itmtbl " & _
                 "Values ('202', '0', '', '', '', '', #" & _
                           datetimeStr & "#)"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)
        sqlStr = "Insert Into itmtbl " & _
                 "Values ('203', '0', '', '', '', '', #" & _
                           datetimeStr & "#)"
        retBool = db.Execute(sqlStr, False)
        boolCount.AddValue(retBool)

        ' The Close result is also counted, so a failed close makes the whole creation report
        ' False.
        retBool = db.Close()
        boolCount.AddValue(retBool)

        ' Without failures boolCount holds 113 results: create, open, three tables, the stmtbl
        ' row, the '101'/'0' row, 99 editors, three headings, three item rows and close. A single
        ' False among them returns False.
        If boolCount.FalseCount = 0 Then
            Return (True)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Check the data file.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getDataFileEnabled(ByVal fileName As String) As Boolean
        ' Confirms that fileName is a data file for this application and data version.
        ' menuFileOpen relies on a True result to mean stmtbl has at least one row.
        Dim boolCount As New AwBoolCount
        Dim retBool As Boolean
        Dim db As AwDbData = _
            New AwDbData(fileName)
        Dim sqlStr As String
        Dim stmDt As System.Data.DataTable
        Dim rowEnabled As Boolean

        ' stmtbl
        stmDt = New DataTable()
        sqlStr = "SELECT * FROM stmtbl"
        ' True is passed here, where no explicit db.Open comes first. Calls made between Open and
        ' Close elsewhere in this form pass False.
        retBool = db.Fill(stmDt, sqlStr, True)
        boolCount.AddValue(retBool)
        ' Only the first stmtbl row is compared. An empty table gives False, and so does a name or
        ' version that differs from Application.ProductName or AppValue.DataVersion.
        If 0 < stmDt.Rows.Count Then
            Dim stmRow As System.Data.DataRow
            stmRow = stmDt.Rows(0)
            If stmRow("stm_name").ToString() = Application.ProductName AndAlso _
               stmRow("stm_dataver").ToString() = AppValue.DataVersion Then
                rowEnabled = True
            Else
                rowEnabled = False
            End If
        Else
            rowEnabled = False
        End If

        ' A failed Fill forces False even if a row was read and matched.
        If boolCount.FalseCount = 0 Then
            Return (rowEnabled)
        Else
            Return (False)
        End If
    End Function

    ''' <summary>
    ''' Get the data file password.
    ''' </summary>
    ''' <param name="fileName">File Name</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getDataFilePassword(ByVal fileName As String) As String
        ' Reads only the general password column, and the result is turned into a string with
        ' ToString.
        Dim db As AwDbData = _
            New AwDbData(fileName)
        Dim sqlStr As String
        sqlStr = "SELECT stm_password1 FROM stmtbl"
        Return (db.ExecuteScalar(sqlStr, True).ToString())
    End Function

    ''' <summary>
    ''' Setup title bar.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setupTitleBar()
        ' The title shows the open file name and the current editor's name. The name is looked up
        ' in the '101' editor group by EditorId, with single quotes doubled so they stay inside
        ' the SQL literal. For example, EditorId "07" reads the itm_name1 of row ('101','07'). If
        ' no row matches, EditorName keeps the value it already had, such as the one set at login.
        Dim titleText As String = "Data Manager"
        If SrcFileName <> "" Then
            Text = titleText & " - " & AppCommon.SrcFileName
            Dim db As New AwDbData(SrcFileName)
            Dim sqlStr As String
            Dim result As Object
            sqlStr = "SELECT itm_name1 FROM itmtbl" & _
                     " WHERE itm_id1 = '101'" & _
                     " AND itm_id2 = '" & Replace(EditorId, "'", "''") & "'"
            result = db.ExecuteScalar(sqlStr, True)
            If result IsNot Nothing Then
                EditorName = result.ToString()
            End If
            Text &= "  Editor: " & EditorName
        Else
            Text = titleText
        End If
    End Sub

    ''' <summary>
    ''' Setup menu and toolbar
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setupMenuAndToolBar()
        ' "enabled" means a data file is open. The file-dependent menus and the personal-data
        ' toolbar button follow it. The item, password and editor setup menus are also held off
        ' unless EditMode is Admin.
        Dim enabled As Boolean

        If AppCommon.SrcFileName <> "" Then
            enabled = True
        Else
            enabled = False
        End If
        menuFileClose.Enabled = enabled
        menuEditPsn.Enabled = enabled
        menuPreview01.Enabled = enabled
        menuPreview02.Enabled = enabled
        menuPreview03.Enabled = enabled
        menuPreview04.Enabled = enabled
        If AppCommon.EditMode = AppEditModeType.Admin Then
            menuEditItm1.Enabled = enabled
            menuEditItm2.Enabled = enabled
            menuEditItm3.Enabled = enabled
            menuSetupPassword.Enabled = enabled
            menuSetupEditor.Enabled = enabled
        Else
            menuEditItm1.Enabled = False
            menuEditItm2.Enabled = False
            menuEditItm3.Enabled = False
            menuSetupPassword.Enabled = False
            menuSetupEditor.Enabled = False
        End If

        ' The second separator and the zip code menu item are always hidden, whatever file or mode
        ' is active.
        menuFileLine2.Visible = False
        menuFileCreateZipCode.Visible = False

        toolStripButtonPsn.Visible = enabled

        ' This runs after every assignment above, so for these two editions the previews and the
        ' other listed items are always disabled, even with a file open. Moving this block earlier
        ' would let the code above re-enable them.
        Select Case AppValue.EditionName
            Case "Light Edition", "Standard Edition"
                menuPreview01.Enabled = False
                menuPreview02.Enabled = False
                menuPreview03.Enabled = False
                menuPreview04.Enabled = False
                menuFileCreateZipCode.Enabled = False
                menuHelpUpdateCheck.Enabled = False
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Set target child to active or show it.
    ''' </summary>
    ''' <param name="targetMdiChild">Target Mdi Child</param>
    ''' <param name="targetTag">Target Tag</param>
    ''' <remarks></remarks>
    Private Sub showMdiChild(ByVal targetMdiChild As Form, ByVal targetTag As Object)
        ' Existing children are matched by form Name and Tag. If one is found, it is brought to
        ' the front and restored from minimized, and the new instance passed in is never shown.
        ' Otherwise the new form becomes an MDI child and is given the Tag, so later lookups with
        ' the same Tag find it. If showing fails, the form is closed and a generic message is
        ' shown. The cursor is reset on both outcomes of the try.
        Dim targetMdiChildren() As Form
        targetMdiChildren = AwFormUtility.GetTargetMdiChildren(Me, targetMdiChild.Name, targetTag)
        If targetMdiChildren IsNot Nothing Then
            targetMdiChildren(0).Activate()
            If targetMdiChildren(0).WindowState = FormWindowState.Minimized Then
                targetMdiChildren(0).WindowState = FormWindowState.Normal
            End If
        Else
            Cursor.Current = Cursors.WaitCursor
            Try
                targetMdiChild.MdiParent = Me
                targetMdiChild.Show()
                targetMdiChild.Tag = targetTag
            Catch
                targetMdiChild.Close()
                Dim message As String
                message = "An error occurred.    "
                MessageBox.Show(message, "Confirmation", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
            Cursor.Current = Cursors.Default
        End If
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Form Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        ' The splash stays up for a fixed two-second sleep on the UI thread, so startup always
        ' takes at least that long. The title bar, menus, and saved window location and size are
        ' all applied before EndSplash hides it.
        Dim formSetting As AwFormSetting
        Dim splash As New AwSplash()
        splash.BeginSplash(New FormSplash)
        System.Threading.Thread.Sleep(2000)

        setupTitleBar()
        setupMenuAndToolBar()
        toolStripStatusLabel1.Visible = False
        toolStripProgressBar1.Visible = False

        formSetting = New AwFormSetting
        formSetting.RestoreLocation(Me)
        formSetting.RestoreSize(Me)

        splash.EndSplash()
        Me.Activate()
    End Sub

    ''' <summary>
    ''' Form Paint
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormMain_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

    End Sub

    ''' <summary>
    ''' Form Close
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Saves the window position and size that Load restores. It also deletes the design-master
        ' "temp" file that menuFileCreate may have left in the startup folder. File.Delete does
        ' not throw when that file does not exist.
        Dim formSetting As AwFormSetting
        formSetting = New AwFormSetting
        formSetting.SaveLocation(Me)
        formSetting.SaveSize(Me)

        File.Delete(Application.StartupPath & "\temp")
    End Sub

#End Region

#Region "File Menu"

    ''' <summary>
    ''' File - Open - Login
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileOpen.Click
        ' All child windows must close before another file can be opened. Clearing
        ' CommonDataTimestamp resets the shared timestamp for the next file.
        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Return
        End If

        AppCommon.CommonDataTimestamp = ""

        Dim fileName As String
        fileName = AwFileDialog.GetOpenFileName("Data File Name", "", "Data File (*.mdb)|*.mdb")
        ' Repaints the main window after the file dialog closes and before the database work
        ' begins.
        Me.Update()
        Cursor.Current = Cursors.WaitCursor

        If fileName = "" Then
            Return
        Else
            Dim enabled As Boolean
            ' The format check must come first: Rows(0) of stmtbl below exists only because
            ' getDataFileEnabled returned True.
            enabled = getDataFileEnabled(fileName)
            If enabled = True Then
                Dim db As AwDbData = _
                    New AwDbData(fileName)
                Dim itmDt, stmDt As System.Data.DataTable

                ' Get Data
                Dim ini As New AwIni
                db.Open()
                itmDt = New DataTable
                ' The editor list for the login dialog is sorted by itm_id2 as text, so the '0'
                ' row comes before "01" through "99".
                db.Fill(itmDt, "SELECT * FROM itmtbl WHERE itm_id1 = '101' ORDER BY itm_id2", False)
                stmDt = New DataTable
                db.Fill(stmDt, "SELECT * FROM stmtbl", False)
                Dim password1, password2 As String
                password1 = stmDt.Rows(0).Item("stm_password1").ToString()
                password2 = stmDt.Rows(0).Item("stm_password2").ToString()
                db.Close()
                ' The last editor id comes from the ini file, with "0" as the default. Any value
                ' that is not exactly two characters after trimming becomes "0". For example, "7"
                ' becomes "0" while "07" is kept.
                EditorId = ini.GetValue(Application.ProductName, "EditorID", "0")
                If EditorId.Trim().Length <> 2 Then
                    EditorId = "0"
                End If

                ' Login
                Dim formLogin As FormDlgLogin
                ' The dialog receives both stored passwords and the editor rows, together with the
                ' itm_name1 and itm_id2 column names. It starts with the remembered EditorId.
                formLogin = New FormDlgLogin(password1, password2, _
                                             itmDt.DefaultView, "itm_name1", "itm_id2")
                formLogin.EditorId = EditorId
                formLogin.ShowDialog(Me)
                ' If the login is cancelled, SrcFileName and the menus keep their previous state,
                ' although the child windows have already been closed.
                If formLogin.DialogResult <> Windows.Forms.DialogResult.OK Then
                    Return
                Else
                    ' After a successful login, the dialog's mode, editor id and editor name
                    ' become the shared state. The id is written back to the ini file for the next
                    ' login.
                    EditMode = formLogin.EditMode
                    EditorId = formLogin.EditorId
                    EditorName = formLogin.EditorName
                    ini.WriteValue(Application.ProductName, "EditorID", EditorId)
                End If
            Else
                Dim message As String
                message = "Format of the data file is not right.  "
                MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' SrcFileName is set only after a successful login. setupTitleBar then re-reads the
            ' editor name from this file, and setupMenuAndToolBar enables the menus for the new
            ' mode.
            SrcFileName = fileName
            setupTitleBar()
            setupMenuAndToolBar()

            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' File - Close - Logout
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileClose.Click
        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Exit Sub
        End If

        ' Clearing SrcFileName makes setupMenuAndToolBar disable every file-dependent menu and
        ' resets the title to the plain text.
        SrcFileName = ""
        setupTitleBar()
        setupMenuAndToolBar()

        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' File - Create New Data File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileCreate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileCreate.Click
        Dim boolCount As New AwBoolCount
        Dim dao As New AwDao
        Dim retBool As Boolean
        Dim currentFileName As String
        Dim message As String
        Dim result As Windows.Forms.DialogResult
        Dim dstFileName As String

        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Exit Sub
        End If
        currentFileName = AppCommon.SrcFileName

        ' The chosen path is compared as a plain string with the open file's name, and an exact
        ' match is refused.
        dstFileName = AwFileDialog.GetSaveFileName("Data File Name", "", "", "Data File (*.mdb)|*.mdb")
        If dstFileName <> "" Then
            If dstFileName = currentFileName Then
                message = "File selection is not right.    "
                MessageBox.Show(message, "Confirmation", _
                                MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            Else
                ' An existing file at the target path is deleted first, so CreateDatabase starts
                ' from nothing.
                If File.Exists(dstFileName) Then File.Delete(dstFileName)
                Cursor.Current = Cursors.WaitCursor
                retBool = createNewDataFile(dstFileName)
                boolCount.AddValue(retBool)

                ' This conversion runs even if creation failed, and its result is counted as well.
                retBool = dao.ConvertToAllowZeroLength(dstFileName)
                boolCount.AddValue(retBool)
                Cursor.Current = Cursors.Default

                message = "Do you convert it to a data file for replication?    "
                ' The default button is No, so pressing Enter keeps a plain, non-replica file.
                result = MessageBox.Show(message, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If result = Windows.Forms.DialogResult.Yes Then
                    ' The file is converted to a design master in place, moved to "temp" in the
                    ' startup folder, and a replica is made back at the chosen name. The replica
                    ' ends up at dstFileName and the design master stays at "temp" until
                    ' FormClosing deletes it. The delete comes before File.Move because File.Move
                    ' throws if the destination already exists.
                    retBool = dao.ConvertToDesignMaster(dstFileName)
                    boolCount.AddValue(retBool)
                    File.Delete(Application.StartupPath & "\temp")
                    File.Move(dstFileName, Application.StartupPath & "\temp")
                    retBool = dao.MakeReplica(Application.StartupPath & "\temp", dstFileName)
                    boolCount.AddValue(retBool)
                End If

                ' One combined message covers creation, the zero-length conversion and, if chosen,
                ' replication. The new file is not opened.
                If boolCount.FalseCount = 0 Then
                    message = "Data File was created. Please execute it from the menu if you open the file.    "
                    result = MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    message = "An error occurred.    "
                    MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' File - Compact Data File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileCompact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuFileCompact.Click
        Dim boolCount As New AwBoolCount
        Dim dao As New AwDao
        Dim retBool As Boolean

        Dim fileName As String = ""
        Dim message As String

        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Return
        End If

        ' Any data file can be chosen here; this code neither checks its format nor opens it.
        fileName = AwFileDialog.GetOpenFileName("Data File Name", "", "Data File (*.mdb)|*.mdb")
        If fileName = "" Then
            Return
        End If
        Cursor.Current = Cursors.WaitCursor
        retBool = dao.CompactDatabase(fileName)
        boolCount.AddValue(retBool)
        Cursor.Current = Cursors.Default
        ' The outcome depends only on the CompactDatabase result.
        If boolCount.FalseCount = 0 Then
            message = "Data file was compacted.    "
        Else
            message = "An error occurred.    "
        End If
        MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' File - Synchronize Data File
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileSynchronize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileSynchronize.Click
        Dim boolCount As New AwBoolCount
        Dim dao As New AwDao
        Dim retBool As Boolean

        Dim src1FileName As String = ""
        Dim src2FileName As String = ""
        Dim message As String
        Dim result As DialogResult

        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Return
        End If

        ' The first file is passed first and the second file second to dao.Synchronize.
        src1FileName = AwFileDialog.GetOpenFileName("Source Data File of Synchronization", "", "Data File (*.mdb)|*.mdb")
        If src1FileName = "" Then
            Return
        End If

        src2FileName = AwFileDialog.GetOpenFileName("Destination Data File of Synchronization", "", "Data File (*.mdb)|*.mdb")
        If src2FileName = "" Then
            Return
        End If

        ' The same path for both files is refused before the confirmation prompt.
        If src1FileName = src2FileName Then
            message = "Data file selection is not right.    "
            MessageBox.Show(message, "Confirmation", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        message = "Synchronous processing of the following data files is executed.    " & vbCr & vbCr
        message &= src1FileName & "    " & vbCr
        message &= src2FileName & "    " & vbCr & vbCr
        message &= "Do you permit it?    "
        ' Closing the prompt also returns Cancel, which aborts without synchronizing.
        result = MessageBox.Show(message, "Confirmation", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
        If result = DialogResult.Cancel Then
            Return
        End If

        Cursor.Current = Cursors.WaitCursor
        retBool = dao.Synchronize(src1FileName, src2FileName)
        boolCount.AddValue(retBool)
        Cursor.Current = Cursors.Default

        If boolCount.FalseCount = 0 Then
            message = "Synchronous processing of the data file was completed.    "
        Else
            message = "An error occurred.    "
        End If
        MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' File - Create Data File For Replication
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileCreateReplica_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileCreateReplica.Click
        Dim boolCount As New AwBoolCount
        Dim dao As New AwDao
        Dim retBool As Boolean

        Dim srcFileName As String = ""
        Dim dstFileName As String = ""
        Dim message As String

        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Return
        End If

        srcFileName = AwFileDialog.GetOpenFileName("Source Data File", "", "Data File (*.mdb)|*.mdb")
        If srcFileName = "" Then Return

        dstFileName = AwFileDialog.GetSaveFileName("New Data File", "", "", "Data File (*.mdb)|*.mdb")
        If dstFileName = "" Then Return

        ' Source and new file must differ as strings, so a replica is not made onto its own
        ' source.
        If srcFileName = dstFileName Then
            message = "Data file selection is not right.    "
            MessageBox.Show(message, "Confirmation", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Cursor.Current = Cursors.WaitCursor
        ' The source is converted to a design master in place. That result is not counted, so only
        ' MakeReplica decides which message appears.
        dao.ConvertToDesignMaster(srcFileName)
        retBool = dao.MakeReplica(srcFileName, dstFileName)
        boolCount.AddValue(retBool)
        Cursor.Current = Cursors.Default

        If boolCount.FalseCount = 0 Then
            message = "Replica was created.    "
        Else
            message = "An error occurred.    "
        End If
        MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' File - Create ZipCode Data From Yubin Post Data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileCreateZipCode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileCreateZipCode.Click

    End Sub

    ''' <summary>
    ''' File - Exit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuFileExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuFileExit.Click
        ' Exit proceeds only if every child window agreed to close. Me.Close then runs
        ' FormClosing, which saves the window settings.
        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Exit Sub
        Else
            Me.Close()
        End If

    End Sub

#End Region

#Region "Edit Menu"

    ''' <summary>
    ''' Edit - Edit Personal Data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuEditPsn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuEditPsn.Click
        ' With a Nothing tag, there is at most one personal-data window; a second click brings the
        ' existing one to the front.
        Dim form As New FormEditPsn
        showMdiChild(form, Nothing)
    End Sub

    ''' <summary>
    ''' Edit - Edit First Item
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuEditItm1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuEditItm1.Click
        ' Each item window is built for its itmtbl group ('201' to '203'). The distinct tags "1"
        ' to "3" let showMdiChild keep one window per item, even though all three share the same
        ' form Name.
        Dim form As New FormEditItm("201")
        showMdiChild(form, "1")
    End Sub

    ''' <summary>
    ''' Edit - Edit Second Item
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuEditItm2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuEditItm2.Click
        Dim form As New FormEditItm("202")
        showMdiChild(form, "2")
    End Sub

    ''' <summary>
    ''' Edit - Edit Third Item
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuEditItm3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuEditItm3.Click
        Dim form As New FormEditItm("203")
        showMdiChild(form, "3")
    End Sub

#End Region

#Region "Preview Menu"

    ''' <summary>
    ''' Preview - P.D. List
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuPreview01_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuPreview01.Click
    End Sub

    ''' <summary>
    ''' Preview - I.1 List
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuPreview02_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuPreview02.Click
    End Sub

    ''' <summary>
    ''' Preview - I.2 List
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuPreview03_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuPreview03.Click
    End Sub

    ''' <summary>
    ''' Preview - I.3 List
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuPreview04_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuPreview04.Click
    End Sub

#End Region

#Region "Setup Menu"

    ''' <summary>
    ''' Setup - Set Up Editor 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuSetupEditor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSetupEditor.Click
        ' After the editor dialog closes, the title bar is rebuilt so a renamed current editor
        ' shows at once.
        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Return
        End If

        Dim form As New FormDlgSetupEditor
        form.ShowDialog(Me)

        setupTitleBar()
    End Sub

    ''' <summary>
    ''' Setup - Password
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuSetupPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuSetupPassword.Click

        If AwFormUtility.CloseMdiChildren(Me) = False Then
            Return
        End If

        ' SrcFileName must be set, which the menu enabling ensures because this item is enabled
        ' only with a file open in Admin mode.
        Dim db As AwDbData = _
            New AwDbData(SrcFileName)
        Dim generalPW, adminPW As String
        Dim sqlStr As String
        Dim message As String

        ' Get Password
        db.Open()
        sqlStr = "SELECT stm_password1 FROM stmtbl"
        generalPW = db.ExecuteScalar(sqlStr, False).ToString()
        sqlStr = "SELECT stm_password2 FROM stmtbl"
        adminPW = db.ExecuteScalar(sqlStr, False).ToString()
        db.Close()

        ' Setup Password
        Dim form As New FormDlgSetupPW(generalPW, adminPW)
        form.ShowDialog(Me)
        ' The file is written only on OK. Quotes are doubled so they stay inside the SQL literal.
        ' The UPDATEs have no WHERE clause, so they change every stmtbl row; a file made by
        ' createNewDataFile has one.
        If form.DialogResult = Windows.Forms.DialogResult.OK Then
            Dim boolCount As New AwBoolCount
            ' The open, both updates and the close are each counted, and any False gives the error
            ' message.
            boolCount.AddValue(db.Open())
            sqlStr = "UPDATE stmtbl SET stm_password1 = '" & Replace(form.GeneralNewPassword, "'", "''") & "'"
            boolCount.AddValue(db.Execute(sqlStr, False))
            sqlStr = "UPDATE stmtbl SET stm_password2 = '" & Replace(form.AdminNewPassword, "'", "''") & "'"
            boolCount.AddValue(db.Execute(sqlStr, False))
            boolCount.AddValue(db.Close())
            If boolCount.FalseCount = 0 Then
                message = "Password of data file was set.    "
            Else
                message = "An error occurred.    "
            End If
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region "Help Menu"

    ''' <summary>
    ''' Help - Readme
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpReadme_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuHelpReadme.Click
        ' Process.Start opens the text file with its associated program. Any exception, including
        ' a missing file, shows the not-found message.
        Try
            Process.Start(Application.StartupPath & "\Readme_En.txt")
        Catch
            Dim message As String
            message = "Readme file is not found.    "
            MessageBox.Show(message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Help - Check Latest Release
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpUpdateCheck_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuHelpUpdateCheck.Click
    End Sub

    ''' <summary>
    ''' Help - Website
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpWebsite_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuHelpWebsite.Click
        ' Any failure to launch the browser is ignored without a message.
        Try
            Process.Start("http://www.vendorsoft.example/en/")
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Help - About 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub menuHelpAbout_Click(ByVal sender As Object, ByVal e As EventArgs) Handles menuHelpAbout.Click
        ' Shown modally with this form as owner.
        Dim form As New FormDlgAbout
        form.ShowDialog(Me)
    End Sub

#End Region

#Region "ToolBar"

    ''' <summary>
    ''' Toolbar - Open
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolStripButtonOpen_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolStripButtonOpen.Click
        ' The menu handlers do not use sender or e, so passing Nothing is enough for the toolbar
        ' buttons to reuse them.
        menuFileOpen_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Toolbar - Personal Data
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolStripButtonPsn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolStripButtonPsn.Click
        ' The personal-data toolbar button is visible only while a file is open, as set by
        ' setupMenuAndToolBar.
        menuEditPsn_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Toolbar - Help
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolStripButtonHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolStripButtonHelp.Click
        menuHelpReadme_Click(Nothing, Nothing)
    End Sub

#End Region

End Class
End Namespace

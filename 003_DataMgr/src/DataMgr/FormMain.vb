Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports Telsano
Imports Telsano.Data
Imports Telsano.IO
Imports Telsano.Setting
Imports Telsano.Utility

Namespace DataMgr

	'''-------------------------------------------------------------------------
	''' <summary>
	'''   メインフォームのクラス定義です。
	''' </summary>
	'''-------------------------------------------------------------------------
	Partial Public Class FormMain
		Inherits System.Windows.Forms.Form

		'''--------------------------------------------------------------------
		''' <summary>
		'''   アプリケーションのメイン エントリ ポイントです。
		''' </summary>
		'''--------------------------------------------------------------------
		<STAThread()> _
		Public Shared Sub Main()
			' Application.Run shows a new FormMain and runs the message loop until that form
			' closes, so closing the main window ends Main and the program.
			Application.Run( New FormMain )
		End Sub

		''' <summary>
		''' InitializeComponent builds the designer controls. It has to run before FormMain_Load,
		''' because the setup methods enable and hide menu items and toolbar buttons that it
		''' creates.
		''' </summary>
		Public Sub New()
			MyBase.New()
			InitializeComponent()
		End Sub

#Region "メンバー変数"

		Private _yubinDataFileChecked As Boolean = False

#End Region

#Region "メソッド"

		'''--------------------------------------------------------------------
		''' <summary>
		'''   新規データファイルを作成します。
		''' </summary>
		''' <param name="fileName">
		'''   対象のデータファイルパス
		''' </param>
		''' <returns>
		'''   成功の場合 true を返します。
		'''   失敗の場合 false を返します。
		''' </returns>
		'''--------------------------------------------------------------------
		Private Function createNewDataFile( fileName As String ) As Boolean

			' Creates a new database file, builds the stmtbl, itmtbl and psntbl tables, seeds
			' them, and closes the file. Every step's Boolean goes into boolCount, and the steps
			' keep going after a failure. So if CreateDatabase fails, the later calls still run,
			' and the method still returns False.
			Dim boolCount As AwBoolCount = New AwBoolCount()
			Dim dao As AwDao = New AwDao()
			Dim dbData As AwDbData = New AwDbData( fileName )
			Dim isSuccess As Boolean
			Dim sqlStr As String

			Dim intVal As Integer
			Dim strVal As String

			'---------------------------------------------------
			'  データファイルを作成します。
			'---------------------------------------------------
			Dim editDateTime As String = AppCommon.GetDateTimeForDB( DateTime.Now )
			' editDateTime is formatted once by AppCommon.GetDateTimeForDB before any insert, so
			' every seeded row gets the same timestamp. It is embedded between # signs, which mark
			' a date literal in the SQL used by these .mdb files.
			isSuccess = dao.CreateDatabase( fileName )

			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'  イニシャライズ
			'---------------------------------------------------
			isSuccess = dbData.Open()
			' The Execute calls between this Open and the Close pass False as their second
			' argument. Elsewhere in this form, calls that run without a prior Open (such as Fill
			' in getDataFileEnabled) pass True.
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'  テーブルを作成します。
			'---------------------------------------------------
			'   基本テーブル
			'---------------------------------------------------
			sqlStr = "Create Table stmtbl (" & _
						"stm_name Text(100), " & _
						"stm_dataver Text(100), " & _
						"stm_password1 Text(100), " & _
						"stm_password2 Text(100), " & _
						"stm_timestamp DateTime )"

			' stmtbl is the file's system row: product name, data version, two passwords and a
			' timestamp. getDataFileEnabled and the login code read only its first row.
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'   項目テーブル
			'---------------------------------------------------
			sqlStr = "Create Table itmtbl (" & _
						"itm_id1 Text(5), " & _
						"itm_id2 Text(5), " & _
						"itm_name1 Text(100), " & _
						"itm_name2 Text(100), " & _
						"itm_sort Text(100), " & _
						"itm_editor_id Text(5), " & _
						"itm_timestamp DateTime, " & _
						"PRIMARY KEY (itm_id1, itm_id2))"

			' The composite key (itm_id1, itm_id2) groups rows by itm_id1, with itm_id2 as the
			' entry inside the group. Any repeated pair in the seeding below would make that
			' Execute return False and fail the whole creation.
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'   個人情報テーブル
			'---------------------------------------------------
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
						"PRIMARY KEY (psn_id1, psn_id2))"

			' psntbl is only created here and gets no rows. Its psn_itm1_id to psn_itm3_id columns
			' are five-character ids, the same width as the itmtbl keys.
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'   基本テーブルにデータ登録
			'---------------------------------------------------
			sqlStr = "Insert Into stmtbl " & _
						"Values ('" & Application.ProductName & "','" & AppValue.DataVersion & "', '', '', #" & editDateTime & "#)"

			' This insert has no column list, so the values must follow the column order exactly:
			' name, version, empty password1, empty password2, timestamp. The name and version
			' written here are the ones getDataFileEnabled later compares, so a file created here
			' passes that check as long as ProductName and DataVersion are unchanged.
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'   項目テーブルにテータ登録
			'---------------------------------------------------
			'   データ編集者項目テーブル
			'---------------------------------------------------
			sqlStr = "Insert Into itmtbl Values ('101', '0', '', '', '', '', #" & editDateTime & "#)"
			' Group 101 is the editor list, and this row with itm_id2 '0' has empty names.
			' menuFileOpen_Click falls back to EditorId "0" when the stored id is not two
			' characters long, and setupTitleBar looks up names in this group by EditorId.
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			' The "00" format gives two-digit ids: 1 becomes "01" and 99 becomes "99". That yields
			' 99 rows named Editor01 to Editor99, and every id is two characters, which is the
			' length menuFileOpen_Click accepts for a stored EditorId.
			For intVal = 1 To 99
				strVal = intVal.ToString( "00" )
				sqlStr = "Insert Into itmtbl Values ('101', '" & strVal & "', 'Editor" & strVal & "', '', '', '', #" & editDateTime & "#)"
				isSuccess = dbData.Execute( sqlStr, False )
				boolCount.AddValue( isSuccess )
			Next intVal

			'---------------------------------------------------
			'  項目１-３
			'---------------------------------------------------
			For intVal = 1 To 3
				' Group 200 gets three rows. The id is padded but the name is not: for intVal 2,
				' itm_id2 is "02" and itm_name1 is "Item2".
				strVal = intVal.ToString( "00" )
				sqlStr = "Insert Into itmtbl Values ('200', '" & strVal & "', 'Item" & intVal.ToString() & "', '', '', '', #" & editDateTime & "#)"
				isSuccess = dbData.Execute( sqlStr, False )
				boolCount.AddValue( isSuccess )
			Next intVal

			'---------------------------------------------------
			'   項目１選択
			'---------------------------------------------------
			sqlStr = "Insert Into itmtbl Values ('201', '0', '', '', '', '', #" & editDateTime & "#)"
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'   項目２選択
			'---------------------------------------------------
			sqlStr = "Insert Into itmtbl Values ('202', '0', '', '', '', '', #" & editDateTime & "#)"
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'   項目３選択
			'---------------------------------------------------
			sqlStr = "Insert Into itmtbl Values ('203', '0', '', '', '', '', #" & editDateTime & "#)"
			isSuccess = dbData.Execute( sqlStr, False )
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			isSuccess = dbData.Close()
			' The Close result is counted too, so a file whose tables were all built but that
			' could not be closed is still reported as a failure.
			boolCount.AddValue( isSuccess )

			'---------------------------------------------------
			'  判定
			'---------------------------------------------------
			If boolCount.FalseCount = 0 Then
				Return True
			Else
				Return False
			End If

		End Function

		'''--------------------------------------------------------------------
		''' <summary>
		'''   データファイルの使用判定
		''' </summary>
		''' <param name="fileName">
		'''   対象のデータファイルパス
		''' </param>
		'''--------------------------------------------------------------------
		Private Function getDataFileEnabled( fileName As String ) As Boolean

			' Decides whether a file was made by this application by reading stmtbl. The first
			' row's stm_name must equal ProductName and its stm_dataver must equal
			' AppValue.DataVersion; any later rows are ignored.
			Dim boolCount As AwBoolCount = New AwBoolCount()
			Dim dbData As AwDbData = New AwDbData( fileName )
			Dim isEnabled As Boolean
			Dim isSuccess As Boolean
			Dim sqlStr As String

			Dim dt As DataTable = New DataTable()

			sqlStr = "SELECT * FROM stmtbl"
			isSuccess = dbData.Fill( dt, sqlStr, True )
			boolCount.AddValue( isSuccess )

			' An empty stmtbl counts as not usable. This also protects menuFileOpen_Click, which
			' reads row 0 of stmtbl without checking the row count.
			If 0 < dt.Rows.Count Then
				Dim dr As DataRow = dt.Rows( 0 )
				If dr.Item( "stm_name" ).ToString() = Application.ProductName AndAlso _
					dr.Item( "stm_dataver" ).ToString() = AppValue.DataVersion Then
					isEnabled = True
				Else
					isEnabled = False
				End If
			Else
				isEnabled = False
			End If

			' A failed Fill forces False even if dt happened to receive rows, so isEnabled only
			' counts when the read succeeded.
			If boolCount.FalseCount = 0 Then
				Return isEnabled
			Else
				Return False
			End If

		End Function

		'''--------------------------------------------------------------------
		''' <summary>
		'''   データファイルのパスワードを取得します。
		''' </summary>
		''' <param name="fileName">
		'''   対象のデータファイルパス
		''' </param>
		'''--------------------------------------------------------------------
		Private Function getDataFilePassword( fileName As String ) As String

			' Reads the general password column stm_password1 with a single ExecuteScalar call
			' that passes True and has no explicit Open, like the Fill in getDataFileEnabled.
			Dim dbData As AwDbData = New AwDbData( fileName )
			Dim sqlStr As String
			Dim objVal As Object

			sqlStr = "SELECT stm_password1 FROM stmtbl"
			objVal = dbData.ExecuteScalar( sqlStr, True )

			Return objVal.ToString()

		End Function

#End Region

#Region "メソッド（Setup）"

		Private Sub setupTitleBar()

			' The title shows the open file path and the current editor's name. An empty
			' AppCommon.SrcFileName means no file is open, and then only the base text is shown.
			Dim titleStr As String = "Data Manager"

			If AppCommon.SrcFileName <> "" Then
				Me.Text = titleStr & " - " & AppCommon.SrcFileName

				Dim dbData As AwDbData = New AwDbData( AppCommon.SrcFileName )
				Dim objVal As Object
				Dim sqlStr As String

				' Looks up the current editor's display name in group 101. Single quotes in
				' EditorId are doubled, so a quote inside the id stays part of the string literal
				' and does not end it.
				sqlStr = "SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' " & _
										"AND itm_id2 = '" & Replace( AppCommon.EditorId, "'", "''" ) & "'"

				objVal = dbData.ExecuteScalar( sqlStr, True )
				' If the lookup returns Nothing, AppCommon.EditorName keeps its earlier value, for
				' example the name set from the login dialog.
				If objVal IsNot Nothing Then
					AppCommon.EditorName = objVal.ToString()
				End If

				Me.Text = Me.Text & "  Editor: " & AppCommon.EditorName

			Else
				Me.Text = titleStr
			End If

		End Sub

		Private Sub setupMenuAndToolBar()

			' Commands that need a data file follow isEnabled. Item editing, password setup and
			' editor setup also require Admin edit mode; in any other mode they are always
			' disabled.
			Dim isEnabled As Boolean
			If AppCommon.SrcFileName <> "" Then
				isEnabled = True
			Else
				isEnabled = False
			End If

			menuFileClose.Enabled = isEnabled

			menuEditPsn.Enabled = isEnabled

			menuPreview01.Enabled = isEnabled
			menuPreview02.Enabled = isEnabled
			menuPreview03.Enabled = isEnabled
			menuPreview04.Enabled = isEnabled

			If AppCommon.EditMode = AppEditModeType.Admin Then
				menuEditItm1.Enabled = isEnabled
				menuEditItm2.Enabled = isEnabled
				menuEditItm3.Enabled = isEnabled
				menuSetupPassword.Enabled = isEnabled
				menuSetupEditor.Enabled = isEnabled
			Else
				menuEditItm1.Enabled = False
				menuEditItm2.Enabled = False
				menuEditItm3.Enabled = False
				menuSetupPassword.Enabled = False
				menuSetupEditor.Enabled = False
			End If

			' The zip-code menu entries are hidden every time, whatever the file or edition state.
			menuFileLine2.Visible = False
			menuFileCreateZipCode.Visible = False

			' Button 1 is the one toolBar1_ButtonClick routes to menuEditPsn_Click. Hiding it when
			' no file is open keeps person editing unavailable from the toolbar, just as it is
			' from the menu.
			toolBar1.Buttons( 1 ).Visible = isEnabled

			'-------------------------------------------------------------
			'  バージョン別対応
			'-------------------------------------------------------------
			Dim editionName As String = AppValue.EditionName
			' This edition check runs after the file-based assignments, so for the two named
			' editions the previews, zip-code creation and update check stay disabled even when a
			' file is open.
			If editionName = "Light Edition" OrElse _
				 editionName = "Standard Edition" Then
				menuPreview01.Enabled = False
				menuPreview02.Enabled = False
				menuPreview03.Enabled = False
				menuPreview04.Enabled = False

				menuFileCreateZipCode.Enabled = False
				menuHelpUpdateCheck.Enabled = False
			End If

		End Sub

#End Region

#Region "イベントメソッド"

		'''--------------------------------------------------------------------
		''' <summary>
		'''   子フォームを開きます。
		''' </summary>
		'''--------------------------------------------------------------------
		Private Sub showMdiChild( targetMdiChild As Form, targetTag As Object )

			'----------------------------------------------------------
			'  すでに対象フォームのインスタンスが存在する
			'  場合には、アクティブにするだけですます
			'----------------------------------------------------------
			Dim instanceList As Form() = _
					AwFormUtility.GetTargetMdiChildren( Me, targetMdiChild.Name, targetTag )

			' GetTargetMdiChildren is asked for children that match the new form's Name and the
			' given tag. If one exists, it is activated and restored from minimized, and the
			' freshly built targetMdiChild is never shown. Because the tag is part of the match,
			' FormEditItm windows with tags "1" and "2" are kept apart.
			If instanceList IsNot Nothing Then
				instanceList( 0 ).Activate()
				If instanceList( 0 ).WindowState = FormWindowState.Minimized Then
					instanceList( 0 ).WindowState = FormWindowState.Normal
				End If
			Else
				'----------------------------------------------------------
				'  データ表示
				'----------------------------------------------------------
				Cursor.Current = Cursors.WaitCursor
				' Any exception while attaching, showing or tagging the child closes that new form
				' and shows one generic error message instead of propagating.
				Try
					targetMdiChild.MdiParent = Me
					targetMdiChild.Show()
					targetMdiChild.Tag = targetTag
				Catch
					targetMdiChild.Close()

					Dim message As String

					message = "An error occurred.    "
					MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
				End Try
				Cursor.Current = Cursors.Default
			End If
		End Sub

		'''--------------------------------------------------------------------
		''' <summary>
		'''   Form.Load イベント時に実行されます。
		''' </summary>
		'''--------------------------------------------------------------------
		Private Sub FormMain_Load( sender As System.Object, e As System.EventArgs ) Handles MyBase.Load

			'--------------------------------------------------------------
			'  起動画像の表示
			'--------------------------------------------------------------
			Dim splash As AwSplash = New AwSplash()

			' The splash is shown, then the UI thread sleeps for 2000 ms, so the splash stays up
			' at least two seconds before the title, menus and window placement are set up.
			splash.BeginSplash( New FormSplash() )
			System.Threading.Thread.Sleep( 2000 )

			'--------------------------------------------------------------
			'  表題バーの設定
			'--------------------------------------------------------------
			setupTitleBar()

			'--------------------------------------------------------------
			'  メニュー・ツールバーの設定
			'--------------------------------------------------------------
			setupMenuAndToolBar()

			'--------------------------------------------------------------
			'  フォームの状態を復元する
			'--------------------------------------------------------------
			Dim setting As AwFormSetting = New AwFormSetting()

			' This restores the location and size that FormMain_Closing saved with AwFormSetting
			' in the previous session.
			setting.RestoreLocation( Me )
			setting.RestoreSize( Me )

			'--------------------------------------------------------------
			'  起動画像を閉じる
			'--------------------------------------------------------------
			splash.EndSplash()
			' The main form is activated after the splash closes so that it comes to the front.
			Activate()
		End Sub

		Private Sub FormMain_Paint( sender As System.Object, e As System.Windows.Forms.PaintEventArgs ) Handles MyBase.Paint
		End Sub

		''' <summary>
		''' Saves the window position and size for the next FormMain_Load. It also deletes the
		''' StartupPath\temp file, which menuFileCreate_Click leaves behind as the design master
		''' when it builds a replica; File.Delete does nothing when that file is absent.
		''' </summary>
		Private Sub FormMain_Closing( sender As System.Object, e As System.ComponentModel.CancelEventArgs ) Handles MyBase.Closing
			'--------------------------------------------------------------
			'  フォームの状態を保存する
			'--------------------------------------------------------------
			Dim settingForm As AwFormSetting = New AwFormSetting()

			settingForm.SaveLocation( Me )
			settingForm.SaveSize( Me )

			'--------------------------------------------------------------
			'  一時ファイルの削除
			'--------------------------------------------------------------
			File.Delete( Application.StartupPath & "\temp" )
		End Sub

		''' <summary>
		''' Closes all child windows first and stops if any refuses. Then it picks and validates a
		''' file, reads the editor list and passwords in one connection, and runs the login dialog.
		''' Only after a successful login does it store the file and editor in AppCommon and refresh
		''' the UI.
		''' </summary>
		Private Sub menuFileOpen_Click( sender As Object, e As EventArgs ) Handles menuFileOpen.Click

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			'----------------------------------------------------------
			'  初期化
			'----------------------------------------------------------
			AppCommon.CommonDataTimestamp = ""

			'----------------------------------------------------------
			'  データファイル選択
			'----------------------------------------------------------
			Dim fileName As String
			Dim message As String

			fileName = AwFileDialog.GetOpenFileName( "Data File Name", "", "Data File (*.mdb)|*.mdb" )
			' Update repaints the form right away so the area behind the closed dialog is redrawn
			' before the database work starts.
			Update()

			'----------------------------------------------------------
			'  エディタ選択
			'----------------------------------------------------------
			Cursor.Current = Cursors.WaitCursor

			'----------------------------------------------------------
			'  指定がない場合は何もせず戻ります。
			'----------------------------------------------------------
			If fileName = "" Then
				' An empty name means the dialog was cancelled, and nothing else changes.
				Return
			End If

			'----------------------------------------------------------
			'  データファイルの使用判定
			'----------------------------------------------------------
			If getDataFileEnabled( fileName ) = False Then
				message = "Format of the data file is not right.  "
				MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
				Return
			End If

			'--------------------------------------------------------------
			'  設定ファイルからエディタ番号を取得
			'--------------------------------------------------------------
			Dim settingIni As AwIni = New AwIni()
			Dim dataPassword1 As String
			Dim dataPassword2 As String

			'--------------------------------------------------------------
			'  ログインダイアログから使用情報を取得
			'--------------------------------------------------------------
			Dim dbData As AwDbData = New AwDbData( fileName )

			Dim dt1 As DataTable
			Dim dt2 As DataTable
			Dim sqlStr As String

			' Both reads share this one opened connection, which is why Fill gets False here.
			' getDataFileEnabled has already confirmed that stmtbl has at least one row, so
			' reading Rows(0) below has a row to read.
			dbData.Open()

			dt1 = New DataTable()
			sqlStr = "SELECT * FROM itmtbl WHERE itm_id1 = '101' " & _
							"ORDER BY itm_id2"
			' The editor rows are ordered by itm_id2, so the login list runs "0", "01", "02" …
			' "99".
			dbData.Fill( dt1, sqlStr, False )

			dt2 = New DataTable()
			sqlStr = "SELECT * FROM stmtbl"
			dbData.Fill( dt2, sqlStr, False )

			dataPassword1 = dt2.Rows( 0 ).Item( "stm_password1" ).ToString()
			dataPassword2 = dt2.Rows( 0 ).Item( "stm_password2" ).ToString()

			dbData.Close()

			'--------------------------------------------------------------
			'  エディタ番号及びパスワードの確認
			'--------------------------------------------------------------
			AppCommon.EditorId = settingIni.GetValue( Application.ProductName, "EditorID", "0" )
			If AppCommon.EditorId.Trim().Length <> 2 Then
				AppCommon.EditorId = "0"
			End If

			' The login dialog gets both passwords and a view of the editor rows, using itm_name1
			' as the shown text and itm_id2 as the value.
			Dim dlgLogin As FormDlgLogin = _
						New FormDlgLogin( dataPassword1, dataPassword2, dt1.DefaultView, "itm_name1", "itm_id2" )

			dlgLogin.EditorId = AppCommon.EditorId
			dlgLogin.ShowDialog( Me )

			'----------------------------------------------------------
			'  キャンセルの場合は何もせず戻ります。
			'----------------------------------------------------------
			If dlgLogin.DialogResult <> Windows.Forms.DialogResult.OK Then
				Return
			End If

			'--------------------------------------------------------------
			'  Common.vb に情報を保存
			'--------------------------------------------------------------
			AppCommon.EditMode = dlgLogin.EditMode
			AppCommon.EditorId = dlgLogin.EditorId
			AppCommon.EditorName = dlgLogin.EditorName

			'--------------------------------------------------------------
			'  設定ファイルにエディタ番号を保存
			'--------------------------------------------------------------
			settingIni.WriteValue( Application.ProductName, "EditorID", AppCommon.EditorId )

			'----------------------------------------------------------
			'  メニュー・ツールバーの設定
			'----------------------------------------------------------
			AppCommon.SrcFileName = fileName
			setupTitleBar()
			setupMenuAndToolBar()
			Cursor.Current = Cursors.Default

		End Sub

		Private Sub menuFileClose_Click( sender As Object, e As EventArgs ) Handles menuFileClose.Click

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			'----------------------------------------------------------
			'  初期化
			'----------------------------------------------------------
			AppCommon.SrcFileName = ""
			setupTitleBar()
			setupMenuAndToolBar()

			Cursor.Current = Cursors.Default

		End Sub

		''' <summary>
		''' Creates a new data file at a path the user chooses, and can optionally turn it into a
		''' replica. Each step's result goes into boolCount, and a single message at the end reports
		''' success or failure.
		''' </summary>
		Private Sub menuFileCreate_Click( sender As Object, e As EventArgs ) Handles menuFileCreate.Click

			Dim boolCount As AwBoolCount = New AwBoolCount()
			Dim dao As AwDao = New AwDao()
			Dim isSuccess As Boolean
			Dim srcFileName As String
			Dim message As String

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			'----------------------------------------------------------
			'  現状のデータファイル一時保存編
			'----------------------------------------------------------
			srcFileName = AppCommon.SrcFileName

			'----------------------------------------------------------
			'  データファイル選択
			'----------------------------------------------------------
			Dim fileName As String
			fileName = AwFileDialog.GetSaveFileName( "Data File Name", "", "", "Data File (*.mdb)|*.mdb" )

			If fileName <> "" Then
				' Paths are compared as exact strings. The currently open file is refused so it is
				' never deleted and recreated underneath the application.
				If fileName = srcFileName Then
					message = "File selection is not right.    "
					MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
					Return
				Else
					' Any existing file at the chosen path is deleted before createNewDataFile
					' runs, so the new database starts from nothing.
					If File.Exists( fileName ) = True Then
						File.Delete( fileName )
					End If

					'----------------------------------------------------------
					'  新規データファイル作成
					'----------------------------------------------------------
					Cursor.Current = Cursors.WaitCursor
					'------------------------------------------------------
					'  新規データファイルを作成します。
					'------------------------------------------------------
					'   長さゼロの文字列型
					'------------------------------------------------------
					isSuccess = createNewDataFile( fileName )
					boolCount.AddValue( isSuccess )
					' This runs on the finished file after createNewDataFile has closed it. Its
					' result is counted in the same boolCount as the creation.
					isSuccess = dao.ConvertToAllowZeroLength( fileName )
					boolCount.AddValue( isSuccess )
					Cursor.Current = Cursors.Default

					'----------------------------------------------------------
					'  レプリカファイルにするか否かを確認
					'----------------------------------------------------------
					message = "Do you convert it to a data file for replication?    "
					' The No button is the default, so pressing Enter keeps the file as a plain
					' data file.
					Dim dlgResult As DialogResult = _
								MessageBox.Show( message, "Confirmation", _
																 MessageBoxButtons.YesNo, MessageBoxIcon.Information, _
																 MessageBoxDefaultButton.Button2 )

					If dlgResult = Windows.Forms.DialogResult.Yes Then

						'------------------------------------------------------
						'  新規データファイルをレプリカ作成・運用向けに設定
						'------------------------------------------------------
						isSuccess = dao.ConvertToDesignMaster( fileName )
						boolCount.AddValue( isSuccess )

						File.Delete( Application.StartupPath & "\temp" )
						File.Move( fileName, Application.StartupPath & "\temp" )

						isSuccess = dao.MakeReplica( Application.StartupPath & "\temp", fileName )
						boolCount.AddValue( isSuccess )

					End If

					'--------------------------------------------------------
					'  エラー判定
					'--------------------------------------------------------
					If boolCount.FalseCount = 0 Then
						message = "Data File was created. Please execute it from the menu if you open the file.    "
						dlgResult = MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )

					Else
						message = "An error occurred.    "
						MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
					End If
				End If
			End If

		End Sub

		''' <summary>
		''' Compacts a file the user picks, after closing all child windows. The wait cursor covers
		''' only the CompactDatabase call.
		''' </summary>
		Private Sub menuFileCompact_Click( sender As Object, e As EventArgs ) Handles menuFileCompact.Click

			Dim boolCount As AwBoolCount = New AwBoolCount()
			Dim dao As AwDao = New AwDao()
			Dim isSuccess As Boolean
			Dim message As String

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			'----------------------------------------------------------
			'  データファイル選択
			'----------------------------------------------------------
			Dim fileName As String = ""
			fileName = AwFileDialog.GetOpenFileName( "Data File Name", "", "Data File (*.mdb)|*.mdb" )

			If fileName = "" Then
				Return
			End If

			'----------------------------------------------------------
			'  データファイル圧縮
			'----------------------------------------------------------
			Cursor.Current = Cursors.WaitCursor

			isSuccess = dao.CompactDatabase( fileName )
			boolCount.AddValue( isSuccess )

			Cursor.Current = Cursors.Default

			'----------------------------------------------------------
			'  エラー判定
			'----------------------------------------------------------
			If boolCount.FalseCount = 0 Then
				message = "Data file was compacted.    "
			Else
				message = "An error occurred.    "
			End If
			MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )

		End Sub

		''' <summary>
		''' Synchronizes a source file and a destination file chosen in that order, after closing
		''' the child windows. The same file cannot be picked twice, and the user must confirm both
		''' paths first.
		''' </summary>
		Private Sub menuFileSynchronize_Click( sender As Object, e As EventArgs ) Handles menuFileSynchronize.Click

			Dim boolCount As AwBoolCount = New AwBoolCount()
			Dim dao As AwDao = New AwDao()
			Dim isSuccess As Boolean
			Dim fileNameSrc As String = ""
			Dim fileNameDst As String = ""
			Dim message As String

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			'----------------------------------------------------------
			'  データファイル選択
			'----------------------------------------------------------
			fileNameSrc = AwFileDialog.GetOpenFileName( "Source Data File of Synchronization", "", "Data File (*.mdb)|*.mdb" )
			If fileNameSrc = "" Then
				Return
			End If

			fileNameDst = AwFileDialog.GetOpenFileName( "Destination Data File of Synchronization", "", "Data File (*.mdb)|*.mdb" )
			If fileNameDst = "" Then
				Return
			End If

			'----------------------------------------------------------
			'  選択内容の確認
			'----------------------------------------------------------
			If fileNameSrc = fileNameDst Then
				message = "Data file selection is not right.    "
				MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
				Return
			End If

			message = "Synchronous processing of the following data files is executed.    " & vbCr & vbCr
			message = message & fileNameSrc & "    " & vbCr & fileNameDst & "    " & vbCr & vbCr
			message = message & "Do you permit it?    "

			Dim dlgResult As DialogResult = _
						MessageBox.Show( message, "Confirmation", _
														 MessageBoxButtons.OKCancel, MessageBoxIcon.Information )

			' Only Cancel aborts here; OK goes on to synchronize.
			If dlgResult = Windows.Forms.DialogResult.Cancel Then
				Return
			End If

			'----------------------------------------------------------
			'  データファイル同期処理
			'----------------------------------------------------------
			Cursor.Current = Cursors.WaitCursor

			isSuccess = dao.Synchronize( fileNameSrc, fileNameDst )
			boolCount.AddValue( isSuccess )

			Cursor.Current = Cursors.Default

			'----------------------------------------------------------
			'  エラー判定
			'----------------------------------------------------------
			If boolCount.FalseCount = 0 Then
				message = "Synchronous processing of the data file was completed.    "
			Else
				message = "An error occurred.    "
			End If
			MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )

		End Sub

		''' <summary>
		''' Builds a replica of a chosen source file at a new path.
		''' </summary>
		Private Sub menuFileCreateReplica_Click( sender As Object, e As EventArgs ) Handles menuFileCreateReplica.Click

			Dim boolCount As AwBoolCount = New AwBoolCount()
			Dim dao As AwDao = New AwDao()
			Dim isSuccess As Boolean
			Dim message As String

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			'----------------------------------------------------------
			'  データファイル選択
			'----------------------------------------------------------
			Dim openFileName As String = ""
			openFileName = AwFileDialog.GetOpenFileName( "Source Data File", "", "Data File (*.mdb)|*.mdb" )

			If openFileName = "" Then
				Return
			End If

			'----------------------------------------------------------
			'  新規保存データファイル選択
			'----------------------------------------------------------
			Dim saveFileName As String = ""

			saveFileName = AwFileDialog.GetSaveFileName( "New Data File", "", "", "Data File (*.mdb)|*.mdb" )

			If saveFileName = "" Then
				Return
			End If

			'----------------------------------------------------------
			'  選択内容の確認
			'----------------------------------------------------------
			If openFileName = saveFileName Then
				message = "Data file selection is not right.    "
				MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
				Return
			End If

			'----------------------------------------------------------
			'  レプリカファイル作成
			'----------------------------------------------------------
			Cursor.Current = Cursors.WaitCursor

			' The source is converted to a design master before MakeReplica. The conversion's
			' result is not counted, so only MakeReplica decides which message is shown.
			dao.ConvertToDesignMaster( openFileName )

			isSuccess = dao.MakeReplica( openFileName, saveFileName )
			boolCount.AddValue( isSuccess )

			Cursor.Current = Cursors.Default

			'----------------------------------------------------------
			'  エラー判定
			'----------------------------------------------------------
			If boolCount.FalseCount = 0 Then
				message = "Replica was created.    "
			Else
				message = "An error occurred.    "
			End If
			MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )

		End Sub

		Private Sub menuFileCreateZipCode_Click( sender As Object, e As EventArgs ) Handles menuFileCreateZipCode.Click
		End Sub

		''' <summary>
		''' Exit goes through the same child-window check, so a child that refuses to close keeps
		''' the application open.
		''' </summary>
		Private Sub menuFileExit_Click( sender As Object, e As EventArgs ) Handles menuFileExit.Click
			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			Me.Close()
		End Sub

		Private Sub menuEditPsn_Click( sender As Object, e As EventArgs ) Handles menuEditPsn.Click
			' Person editing opens with a Nothing tag, so showMdiChild reuses any FormEditPsn that
			' is already open.
			Dim editPsnForm As FormEditPsn = New FormEditPsn()
			showMdiChild( editPsnForm, Nothing )
		End Sub

		Private Sub menuEditItm1_Click( sender As Object, e As EventArgs ) Handles menuEditItm1.Click
			' Code "201" selects the item group to edit. Tag "1" keeps this window separate from
			' the 202 and 203 editors in showMdiChild.
			Dim editItmForm As FormEditItm = New FormEditItm( "201" )
			showMdiChild( editItmForm, "1" )
		End Sub

		Private Sub menuEditItm2_Click( sender As Object, e As EventArgs ) Handles menuEditItm2.Click
			Dim editItmForm As FormEditItm = New FormEditItm( "202" )
			showMdiChild( editItmForm, "2" )
		End Sub

		Private Sub menuEditItm3_Click( sender As Object, e As EventArgs ) Handles menuEditItm3.Click
			Dim editItmForm As FormEditItm = New FormEditItm( "203" )
			showMdiChild( editItmForm, "3" )
		End Sub

		Private Sub menuPreview01_Click( sender As Object, e As EventArgs ) Handles menuPreview01.Click
			' Preview 1 uses FormPrv01 with no tag. Previews 2 to 4 use FormPrv02 with groups 201
			' to 203 and tags "1" to "3".
			Dim prv01Form As FormPrv01 = New FormPrv01( "" )
			showMdiChild( prv01Form, Nothing )
		End Sub

		Private Sub menuPreview02_Click( sender As Object, e As EventArgs ) Handles menuPreview02.Click
			Dim prv02Form As FormPrv02 = New FormPrv02( "201", "" )
			showMdiChild( prv02Form, "1" )
		End Sub

		Private Sub menuPreview03_Click( sender As Object, e As EventArgs ) Handles menuPreview03.Click
			Dim prv02Form As FormPrv02 = New FormPrv02( "202", "" )
			showMdiChild( prv02Form, "2" )
		End Sub

		Private Sub menuPreview04_Click( sender As Object, e As EventArgs ) Handles menuPreview04.Click
			Dim prv02Form As FormPrv02 = New FormPrv02( "203", "" )
			showMdiChild( prv02Form, "3" )
		End Sub

		Private Sub menuSetupEditor_Click( sender As Object, e As EventArgs ) Handles menuSetupEditor.Click
			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			Dim dlgSetupEditor As FormDlgSetupEditor = New FormDlgSetupEditor()
			' The title is refreshed whatever the dialog returns, so a renamed current editor
			' shows up right away.
			dlgSetupEditor.ShowDialog( Me )
			setupTitleBar()

		End Sub

		''' <summary>
		''' Reads both current passwords in one connection, shows them in the setup dialog, and on
		''' OK writes both new values back.
		''' </summary>
		Private Sub menuSetupPassword_Click( sender As Object, e As EventArgs ) Handles menuSetupPassword.Click

			'----------------------------------------------------------
			'  子フォーム一覧をクローズする
			'----------------------------------------------------------
			If AwFormUtility.CloseMdiChildren( Me ) = False Then
				Return
			End If

			Dim dbData As AwDbData = New AwDbData( AppCommon.SrcFileName )
			Dim sqlStr As String
			Dim objVal As Object
			Dim curPw1 As String
			Dim curPw2 As String

			dbData.Open()
			sqlStr = "SELECT stm_password1 FROM stmtbl"
			objVal = dbData.ExecuteScalar( sqlStr, False )
			curPw1 = objVal.ToString()

			sqlStr = "SELECT stm_password2 FROM stmtbl"
			objVal = dbData.ExecuteScalar( sqlStr, False )
			curPw2 = objVal.ToString()

			dbData.Close()

			Dim dlgSetupPw As FormDlgSetupPW = New FormDlgSetupPW( curPw1, curPw2 )

			dlgSetupPw.ShowDialog( Me )

			If dlgSetupPw.DialogResult = Windows.Forms.DialogResult.OK Then
				Dim boolCount As AwBoolCount = New AwBoolCount()
				boolCount.AddValue( dbData.Open() )

				'------------------------------------------------------
				'  stmtbl更新
				sqlStr = "UPDATE stmtbl SET stm_password1 = '" & Replace( dlgSetupPw.GeneralNewPassword, "'", "''" ) & "'"
				boolCount.AddValue( dbData.Execute( sqlStr, False ) )

				sqlStr = "UPDATE stmtbl SET stm_password2 = '" & Replace( dlgSetupPw.AdminNewPassword, "'", "''" ) & "'"
				boolCount.AddValue( dbData.Execute( sqlStr, False ) )

				dbData.Close()

				Dim message As String
				If boolCount.FalseCount = 0 Then
					message = "Password of data file was set.    "
				Else
					message = "An error occurred.    "
				End If
				MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
			End If

		End Sub

		Private Sub menuHelpReadme_Click( sender As Object, e As EventArgs ) Handles menuHelpReadme.Click
			Try
				' The readme is opened through its shell file association. Any failure, including
				' a missing file, shows the "not found" message.
				Process.Start( Application.StartupPath & "\Readme_En.txt" )
			Catch
				Dim message As String
				message = "Readme file is not found.    "
				MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
			End Try
		End Sub

		Private Sub menuHelpUpdateCheck_Click( sender As Object, e As EventArgs ) Handles menuHelpUpdateCheck.Click

			Dim message As String
			Dim updInfoFileName As String
			Dim updateInfoFilePath As String
			Dim webSiteUrl As String

			' The name of the update-info file is built from UpdateCheckId in lower case plus
			' ".txt". The same name is used for the web request and for the local copy in
			' StartupPath.
			updInfoFileName = AppValue.UpdateCheckId.ToString().ToLower() & ".txt"
			updateInfoFilePath = Application.StartupPath & "\" & updInfoFileName
			webSiteUrl = "http://www.vendor.example/en/update/" & updInfoFileName

			Cursor.Current = Cursors.WaitCursor

			'----------------------------------------------------------
			'  最新更新リリースをチェック
			'----------------------------------------------------------
			File.Delete( updateInfoFilePath )

			Dim res As HttpWebResponse = Nothing
			Dim fs As FileStream = Nothing
			Try
				Dim req As HttpWebRequest = CType( WebRequest.Create( webSiteUrl ), HttpWebRequest )
				res = CType( req.GetResponse(), HttpWebResponse )
				Dim stm As Stream = res.GetResponseStream()

				fs = New FileStream(updateInfoFilePath, FileMode.Create, FileAccess.Write)
				Dim dat As Integer

				' Copies the response one byte at a time until ReadByte returns -1, which marks
				' the end of the stream.
				Do
					dat = stm.ReadByte()
					If dat = -1 Then
						Exit Do
					Else
						fs.WriteByte( Convert.ToByte(dat) )
					End If
				Loop While True

				' The file is closed before AwIni reads it, so everything written is on disk when
				' the INI values are read.
				fs.Close()
				stm.Close()

				'----------------------------------------------------------
				'  情報の読込
				Dim updateIni As AwIni = New AwIni(updateInfoFilePath)
				Dim updateDate As String
				Dim newestRelease As String
				Dim updateUrl As String
				Dim updateMessage As String


				' The downloaded text is read as an INI file with a Data section holding Date,
				' Version, URL and Message. A missing key gives an empty string.
				updateDate = updateIni.GetValue("Data", "Date", "")
				newestRelease = updateIni.GetValue("Data", "Version", "")
				updateUrl = updateIni.GetValue("Data", "URL", "")
				updateMessage = updateIni.GetValue("Data", "Message", "")

				Dim curVersion As Version = New Version( Application.ProductVersion )
				Dim newestVersion As Version = New Version( newestRelease )

				Dim compareVersion As Integer = curVersion.CompareTo( newestVersion )

				' Zero or a positive result means the running version equals or is ahead of the
				' published one.
				If 0 <= compareVersion Then
					message = "This software is the latest.      "
					MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )

				Else
					message = "The latest release was found.      " & vbCrLf & vbCrLf
					message = message & "Updated Date: " & updateDate & vbCrLf
					message = message & "Latest Version: " & newestVersion.ToString()

					If updateMessage <> "" Then
						message = message & vbCrLf & vbCrLf
						message = message & updateMessage
					End If

					' A download is offered only when a URL is given; without one, the release
					' notice is shown with just an OK button.
					If updateUrl <> "" Then
						message = message & vbCrLf & vbCrLf
						message = message & "Do you download?      "

						Dim result As DialogResult
						result = MessageBox.Show( message, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Information )

						If result = Windows.Forms.DialogResult.Yes Then
							Dim updateUri As Uri = Nothing
							' Only absolute http or https URLs are opened. Any other value is
							' silently ignored, and a failure of Process.Start is swallowed.
							If Uri.TryCreate( updateUrl, UriKind.Absolute, updateUri ) AndAlso _
								( updateUri.Scheme = Uri.UriSchemeHttp OrElse updateUri.Scheme = Uri.UriSchemeHttps ) Then
								Try
									Process.Start( updateUri.AbsoluteUri )
								Catch
								End Try
							End If
						End If

					Else
						MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
					End If

				End If

			Catch
				' Network errors, file errors and version-parsing errors all end in this one
				' message.
				message = "Can not confirm the latest release.      " & vbCrLf
				MessageBox.Show( message, "Confirmation", MessageBoxButtons.OK, MessageBoxIcon.Information )
			Finally
				' Finally closes the file and the response even when an exception interrupts the
				' download halfway.
				If fs IsNot Nothing Then fs.Close()
				If res IsNot Nothing Then res.Close()
			End Try

			' The downloaded info file is deleted after every check, whether it succeeded or
			' failed.
			File.Delete( updateInfoFilePath )

			Cursor.Current = Cursors.Default

		End Sub

		Private Sub menuHelpWebsite_Click( sender As Object, e As EventArgs ) Handles menuHelpWebsite.Click
			Try
				Process.Start( "http://www.vendor.example/en/" )
			Catch
			End Try
		End Sub

		Private Sub menuHelpAbout_Click( sender As Object, e As EventArgs ) Handles menuHelpAbout.Click
			Dim dlgAbout As FormDlgAbout = New FormDlgAbout()
			dlgAbout.ShowDialog( Me )
		End Sub

		Private Sub toolBar1_ButtonClick( sender As Object, e As ToolBarButtonClickEventArgs ) Handles toolBar1.ButtonClick

			toolBar1.Update()

			' The toolbar buttons map by index: 0 opens a file, 1 edits persons, 2 opens the
			' readme, and any other index does nothing. The menu handlers are called with Nothing
			' because they never use sender or e.
			Select Case toolBar1.Buttons.IndexOf( e.Button )
				Case 0
					menuFileOpen_Click( Nothing, Nothing )
				Case 1
					menuEditPsn_Click( Nothing, Nothing )
				Case 2
					menuHelpReadme_Click( Nothing, Nothing )
			End Select
		End Sub

#End Region

	End Class
End Namespace

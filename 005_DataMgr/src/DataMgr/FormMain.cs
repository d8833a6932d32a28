/*
 * Main MDI window that opens, creates, compacts, synchronizes and replicates .mdb data files and
 * hosts the editor child windows. Opening a file runs a fixed chain: getDataFileEnabled checks the
 * stmtbl row, the editor rows and passwords are read, a login dialog runs, and only then is
 * AppCommon.SrcFileName set. setupTitleBar and setupMenuAndToolBar read the shared AppCommon state
 * (SrcFileName, EditorId, EditorName, EditMode), so they must run after that state changes. The
 * file-menu operations first close all MDI children and stop if that fails. They feed each step's
 * success flag into an AwBoolCount and report a single message at the end.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using Telsano.IO;
using Telsano.Utility;

namespace DataMgr {
  public partial class FormMain : Form {
    /// <summary>
    /// Only builds the controls; the title, menu state and saved window placement are applied later
    /// in FormMain_Load.
    /// </summary>
    public FormMain() {
      InitializeComponent();
    }

    /// <summary>
    /// 新しいデータ ファイルを作成します
    /// </summary>
    /// <param name="argFileName"></param>
    /// <returns>成功の場合は真を返します</returns>
    private bool createNewDataFile( string argFileName ) {
      // Builds a fresh data file in order: create the database, open it, create stmtbl, itmtbl and
      // psntbl, seed rows, then close. Every step's bool goes into this counter and no step stops
      // the sequence, so later steps still run after a failure. The method returns true only when
      // FalseCount is zero.
      Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();

      Telsano.Data.AwDao objDao = new Telsano.Data.AwDao();

      Telsano.Data.AwDbData objDbData = new Telsano.Data.AwDbData( argFileName );

      string strText;
      bool bolRet;

      // Formatted once so every seeded row gets the same timestamp; it is placed between #
      // delimiters in the SQL below, which is Access date-literal syntax.
      string strTsNow = AppCommon.GetDateTimeForDB( System.DateTime.Now );

      //-------------------------------------------------------------------
      //create data file
      //-------------------------------------------------------------------
      bolRet = objDao.CreateDatabase( argFileName );
      objBoolCount.AddValue( bolRet );

      // The connection is opened explicitly here. Every Execute and Fill in this file that runs
      // between an explicit Open and Close passes false, while those made without Open pass true.
      bolRet = objDbData.Open();
      objBoolCount.AddValue( bolRet );

      //stm テーブル
      //stm_name：アプリケーション名
      //stm_dataver：データ バージョン番号
      //stm_password1：一般ユーザの編集パスワード
      //stm_password2：管理者ユーザの編集パスワード
      //stm_timestamp：データベース作成日時
      strText =
        "Create Table stmtbl " +
        "(stm_name Text(100), " +
        "stm_dataver Text(100), " +
        "stm_password1 Text(100), " +
        "stm_password2 Text(100), " +
        "stm_timestamp DateTime " +
        ")";
      bolRet = objDbData.Execute( strText, false );
      objBoolCount.AddValue( bolRet );

      //itm テーブル
      //itm_id1：テーブルのID（ No 情報,編集者 情報含む）
      //itm_id2：アイテムのID（編集者 情報含む）
      //itm_name1：アイテム名称
      //itm_name2：アイテム略称
      //itm_sort：アイテムの表示順
      //itm_editor_id：最終更新者の編集者名 ID
      //itm_timestamp：作成日時もしくは最終更新日時
      strText =
       "Create Table itmtbl " +
       "(itm_id1 Text(5), " +
       "itm_id2 Text(5), " +
       "itm_name1 Text(100), " +
       "itm_name2 Text(100), " +
       "itm_sort Text(100), " +
       "itm_editor_id Text(5), " +
       "itm_timestamp DateTime, " +
       "PRIMARY KEY (itm_id1, itm_id2)" +
       ")";
      bolRet = objDbData.Execute( strText, false );
      objBoolCount.AddValue( bolRet );

      //psn テーブル
      //psn_id1：テーブルのID（ No 情報,編集者 情報含む）
      //psn_id2：個人のID（編集者 情報含む）
      //psn_zip：郵便番号
      //psn_address1：住所1
      //psn_address2：住所2
      //psn_phone1：国番号（日本国="81"）
      //psn_phone2：市外局番
      //psn_phone3：市内局番
      //psn_mail1：メール アドレス1
      //psn_mail2：メール アドレス2
      //psn_website：ホームページ
      //psn_itm1_id：アイテム ID1
      //psn_itm2_id：アイテム ID2
      //psn_itm3_id：アイテム ID3
      //psn_other：備考
      //psn_editor_id：データ作成/更新者の編集者名 ID
      //psn_timestamp：データ作成/更新日時
      strText =
        "Create Table psntbl " +
        "(psn_id1 Text(5), " +
        "psn_id2 Text(5), " +
        "psn_name1 Text(50), " +
        "psn_name2 Text(50), " +
        "psn_zip Text(10), " +
        "psn_address1 Text(100), " +
        "psn_address2 Text(100), " +
        "psn_phone1 Text(20), " +
        "psn_phone2 Text(20), " +
        "psn_phone3 Text(20), " +
        "psn_mail1 Text(100), " +
        "psn_mail2 Text(100), " +
        "psn_website Text(100), " +
        "psn_itm1_id Text(5), " +
        "psn_itm2_id Text(5), " +
        "psn_itm3_id Text(5), " +
        "psn_other LongText, " +
        "psn_editor_id Text(5), " +
        "psn_timestamp DateTime, " +
        "PRIMARY KEY (psn_id1, psn_id2)" +
        ")";
      bolRet = objDbData.Execute( strText, false );
      objBoolCount.AddValue( bolRet );

      //stm テーブルにデータ追加
      strText =
        "Insert Into stmtbl " +
        "Values ('" +
        Application.ProductName +
        "','" +
        AppValue.DataVersion +
        "', '', '', #" +
        strTsNow +
        "#)";
      // The single stmtbl row holds the product name and data version that getDataFileEnabled
      // later compares, two empty passwords, and the creation time.
      bolRet = objDbData.Execute( strText, false );
      objBoolCount.AddValue( bolRet );

      //itm テーブルにデータ追加
      //編集者 情報の管理者ユーザ用アイテムの追加
      strText =
        "Insert Into itmtbl " +
        "Values ('101', '0', '', '', '', '', #" +
        strTsNow +
        "#)";
      // Rows with itm_id1 '101' form the editor group that menuFileOpen and setupTitleBar query.
      // This ('101','0') row has empty names, so an EditorId of "0" resolves to an empty editor
      // name.
      bolRet = objDbData.Execute( strText, false );
      objBoolCount.AddValue( bolRet );

      //編集者 情報の追加
      for( int i = 1; i < 100; i++ ) {
        string strNo = i.ToString( "00" );
        strText =
          "Insert Into itmtbl " +
          "Values ('101', '" +
          strNo +
          "', 'Editor" +
          strNo +
          "', '', '', '', #" +
          strTsNow +
          "#)";
        bolRet = objDbData.Execute( strText, false );
        objBoolCount.AddValue( bolRet );
      }

      //関連アイテム情報の追加
      //テーブル ID 
      for( int i = 1; i <= 3; i++ ) {
        // Adds three rows under table id '200' with id2 "01" to "03". Their names use the unpadded
        // counter, so i = 2 gives "Item2".
        string strNo = i.ToString( "00" );
        strText =
          "Insert Into itmtbl " +
          "Values ('200', '" +
          strNo +
          "', 'Item" +
          i.ToString() +
          "', '', '', '', #" +
          strTsNow +
          "#)";
        bolRet = objDbData.Execute( strText, false );
        objBoolCount.AddValue( bolRet );
      }

      //itm テーブルにデータ追加
      //関連アイテム情報
      for( int i = 201; i <= 203; i++ ) {
        // The "00" format only sets a minimum width, so 201 stays "201". These rows ('201','0'),
        // ('202','0') and ('203','0') use the same ids that the Item 1 to 3 edit menus pass to
        // FormEditItm.
        string strNo = i.ToString( "00" );
        strText =
          "Insert Into itmtbl " +
          "Values ('" +
          strNo +
          "', '0', '', '', '', '', #" +
          strTsNow +
          "#)";
        bolRet = objDbData.Execute( strText, false );
        objBoolCount.AddValue( bolRet );
      }

      bolRet = objDbData.Close();
      objBoolCount.AddValue( bolRet );

      // One failed step among the roughly 110 counted ones is enough to report the whole creation
      // as failed.
      if( objBoolCount.FalseCount == 0 ) {
        return true;
      }

      return false;
    }

    /// <summary>
    /// データ ファイルが利用可能かを取得します
    /// </summary>
    /// <param name="argFileName"></param>
    /// <returns>利用可能な場合は真を返します</returns>
    private bool getDataFileEnabled( string argFileName ) {
      // Reads stmtbl without an explicit Open. The file is accepted only when the first row's
      // stm_name equals Application.ProductName and stm_dataver equals AppValue.DataVersion. An
      // empty table gives false, and a failed Fill also gives false whatever the comparison found.
      Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();

      Telsano.Data.AwDbData objDbData = new Telsano.Data.AwDbData( argFileName );

      System.Data.DataTable objDataTable = new System.Data.DataTable();
      string strText;
      bool bolRet;

      //STM テーブルの読込
      strText = "SELECT * FROM stmtbl";
      bolRet = objDbData.Fill( objDataTable, strText, true );
      objBoolCount.AddValue( bolRet );

      bool bolRetVal;

      // Only the first row is compared; any further rows are ignored.
      if( 0 < objDataTable.Rows.Count ) {
        //プロダクト名とデータ バージョン
        DataRow objRow = objDataTable.Rows[0];

        if( objRow["stm_name"].ToString() == Application.ProductName &&
            objRow["stm_dataver"].ToString() == AppValue.DataVersion ) {
          bolRetVal = true;
        } else {
          bolRetVal = false;
        }
      } else {
        bolRetVal = false;
      }

      if( objBoolCount.FalseCount == 0 ) {
        return bolRetVal;
      }

      return false;
    }

    /// <summary>
    /// データ ファイルのパスワードを取得します
    /// </summary>
    /// <param name="argFileName"></param>
    /// <returns>パスワードを返します</returns>
    private string getDataFilePassword( string argFileName ) {
      // Returns stm_password1 from the scalar query, which means the value from the first row of
      // stmtbl.
      Telsano.Data.AwDbData objDbData = new Telsano.Data.AwDbData( argFileName );

      string strSql;

      strSql = "SELECT stm_password1 FROM stmtbl";

      return objDbData.ExecuteScalar( strSql, true ).ToString();
    }

    /// <summary>
    /// タイトル バーのテキストを設定します
    /// </summary>
    private void setupTitleBar() {
      string strTitle = "Data Manager";

      // An empty SrcFileName means no file is open; menuFileClose sets that value, and then only
      // the plain title is shown.
      if( AppCommon.SrcFileName != "" ) {
        this.Text = strTitle + " - " + AppCommon.SrcFileName;

        //編集者名の取得
        Telsano.Data.AwDbData objDbData =
          new Telsano.Data.AwDbData( AppCommon.SrcFileName );
        // Looks up the current editor's name in the '101' group. A null EditorId becomes an empty
        // string, and single quotes are doubled so the id stays inside the SQL string literal.
        string strSql =
          "SELECT itm_name1 FROM itmtbl" +
          " WHERE itm_id1 = '101' AND itm_id2 = '" +
          ( AppCommon.EditorId ?? "" ).Replace( "'", "''" ) +
          "'";
        object objResult = objDbData.ExecuteScalar( strSql, true );
        // When no row matches, the previous EditorName is kept. For the fallback id "0", the
        // seeded ('101','0') row matches and gives an empty name.
        if( objResult != null ) {
          AppCommon.EditorName = objResult.ToString();
        }
        this.Text = this.Text + "  Editor: " + AppCommon.EditorName;

      } else {
        this.Text = strTitle;
      }
    }

    /// <summary>
    /// メニューとツールバーの機能制限を行います
    /// </summary>
    private void setupMenuAndToolBar() {
      //共通
      //ファイル未指定では機能しないもの
      bool bolFlg;
      // bolFlg is true exactly when a file is open; the menu and toolbar states below depend on
      // it.
      if( AppCommon.SrcFileName != "" ) {
        bolFlg = true;
      } else {
        bolFlg = false;
      }

      menuFileClose.Enabled = bolFlg;

      menuEditPsn.Enabled = bolFlg;

      menuPreview01.Enabled = bolFlg;
      menuPreview02.Enabled = bolFlg;
      menuPreview03.Enabled = bolFlg;
      menuPreview04.Enabled = bolFlg;

      //管理者関連
      if( AppCommon.EditMode == AppEditModeType.Admin ) {
        //管理者ユーザ
        menuEditItm1.Enabled = bolFlg;
        menuEditItm2.Enabled = bolFlg;
        menuEditItm3.Enabled = bolFlg;

        menuSetupPassword.Enabled = bolFlg;
        menuSetupEditor.Enabled = bolFlg;
      } else {
        //一般ユーザ
        menuEditItm1.Enabled = false;
        menuEditItm2.Enabled = false;
        menuEditItm3.Enabled = false;

        menuSetupPassword.Enabled = false;
        menuSetupEditor.Enabled = false;
      }

      // The zip-code item and its separator are hidden in every case.
      menuFileLine2.Visible = false;
      menuFileCreateZipCode.Visible = false;

      toolStripButtonPsn.Visible = bolFlg;

      //アプリ エディションによって機能制限を行うもの
      switch( AppValue.EditionName ) {
        case "Light Edition":
        case "Standard Edition":
          menuPreview01.Enabled = false;
          menuPreview02.Enabled = false;
          menuPreview03.Enabled = false;
          menuPreview04.Enabled = false;

          menuFileCreateZipCode.Enabled = false;

          menuHelpUpdateCheck.Enabled = false;
          break;
      }
    }

    /// <summary>
    /// Mdi子フォームを表示します
    /// </summary>
    /// <param name="argTargetMdiChild">対象とする Mdi 子フォーム</param>
    /// <param name="argTargetTag">対象の条件とするTag</param>
    private void showMdiChild( Form argTargetMdiChild, object argTargetTag ) {
      //指定された種類のMdi子ウィンドウ取得する
      Form[] arrFormTarget =
        AwFormUtility.GetTargetMdiChildren(
        this,
        argTargetMdiChild.Name,
        argTargetTag );

      if( arrFormTarget != null ) {
        //最初に見付かった Mdi 子フォームをアクティブにする
        arrFormTarget[0].Activate();
        // Activate alone does not restore a minimized child, so the window state is set back to
        // Normal explicitly.
        if( arrFormTarget[0].WindowState == FormWindowState.Minimized ) {
          arrFormTarget[0].WindowState = FormWindowState.Normal;
        }
      } else {
        Cursor.Current = Cursors.WaitCursor;

        try {
          //指定のない場合は、新規に作る
          argTargetMdiChild.MdiParent = this;
          argTargetMdiChild.Show();
          // Recording the tag is what lets later showMdiChild calls find this window again instead
          // of opening a duplicate.
          argTargetMdiChild.Tag = argTargetTag;
        }
        catch {
          // If showing fails, the half-created child is closed and a generic message appears; the
          // finally block restores the cursor on both paths.
          argTargetMdiChild.Close();

          string strInfo = "An error occurred.    ";
          MessageBox.Show( strInfo, "Confirmation",
            MessageBoxButtons.OK, MessageBoxIcon.Information );
        }
        finally {
          Cursor.Current = Cursors.Default;
        }
      }
    }

    #region FormMainフォームのイベント
    /// <summary>
    /// フォーム起動時の処理
    /// </summary>
    private void FormMain_Load( object sender, EventArgs e ) {
      //開始の起動画像の表示
      Telsano.Utility.AwSplash objSplash = new Telsano.Utility.AwSplash();
      // Startup order: show the splash, sleep two seconds on the UI thread so the splash stays
      // visible, apply title and menu state, hide the status items, restore placement, then end
      // the splash and bring this window forward.
      objSplash.BeginSplash(
        new FormSplash() );

      //起動画像を表示するため、2 秒待ちます
      System.Threading.Thread.Sleep( 2000 );

      //タイトル バーの制御
      setupTitleBar();

      //メニュー／ツールバーの制御
      setupMenuAndToolBar();

      // Nothing in this file makes the status label or progress bar visible again.
      toolStripStatusLabel1.Visible = false;
      toolStripProgressBar1.Visible = false;

      //設定ファイルから保存されているフォームの位置と大きさを
      //前回起動時の状態に復帰させて表示する
      AwFormSetting objFormSetting = new AwFormSetting();
      objFormSetting.RestoreLocation( this );
      objFormSetting.RestoreSize( this );

      //開始の起動画像を閉じる
      objSplash.EndSplash();

      Activate();
    }

    /// <summary>
    /// 画面描画時の処理
    /// </summary>
    private void FormMain_Paint(
      object sender,
      PaintEventArgs e ) {
    }

    /// <summary>
    /// フォーム終了時の処理を実行する前に発生するイベント
    /// </summary>
    private void FormMain_FormClosing(
      object sender,
      FormClosingEventArgs e ) {
      //設定ファイルにフォームに位置と大きさを保存する
      AwFormSetting objFormSetting = new AwFormSetting();
      // Saves the window placement on every close. Then it removes the StartupPath temp file that
      // menuFileCreate uses as a staging copy; File.Delete does nothing when that file is absent.
      objFormSetting.SaveLocation( this );
      objFormSetting.SaveSize( this );

      System.IO.File.Delete( Application.StartupPath + "\\temp" );
    }
    #endregion

    #region ファイルメニューのイベント
    /// <summary>
    /// データ ファイルを開くを行います
    /// </summary>
    private void menuFileOpen_Click( object sender, EventArgs e ) {
      // Opening is abandoned when any child window refuses to close.
      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      AppCommon.CommonDataTimestamp = "";

      string strSrcFileName =
        AwFileDialog.GetOpenFileName(
        "Data File Name",
        "",
        "Data File (*.mdb)|*.mdb"
        );

      // Repaints the main window after the file dialog closes, before the wait cursor and the
      // database reads.
      this.Update();

      Cursor.Current = Cursors.WaitCursor;

      if( strSrcFileName != "" ) {
        //ファイルの確認
        if( !getDataFileEnabled( strSrcFileName ) ) {
          string strInfo = "Format of the data file is not right.  ";
          MessageBox.Show(
            strInfo,
            "Confirmation",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information );
          return;
        }

        string strFileName;
        Telsano.Data.AwDbData objDbData =
          new Telsano.Data.AwDbData( strSrcFileName );
        Telsano.Setting.AwIni objIni =
          new Telsano.Setting.AwIni();

        // Opened explicitly, so both Fill calls below pass false.
        objDbData.Open();

        //編集者 情報の取得
        DataTable objDataTable1 = new DataTable();
        strFileName = "SELECT * FROM itmtbl WHERE itm_id1 = '101' ORDER BY itm_id2";
        objDbData.Fill( objDataTable1, strFileName, false );

        DataTable objDataTable2 = new DataTable();
        strFileName = "SELECT * FROM stmtbl";
        objDbData.Fill( objDataTable2, strFileName, false );

        //一般ユーザのパスワードの取得
        string strPW1 = objDataTable2.Rows[0]["stm_password1"].ToString();

        //管理者ユーザのパスワードの取得
        string strPW2 = objDataTable2.Rows[0]["stm_password2"].ToString();

        objDbData.Close();

        // The last editor id is read from the ini file under the product section, with "0" as the
        // default. Any value that is not exactly two characters after trimming is reset to "0";
        // for example "7" becomes "0" and "07" is kept.
        AppCommon.EditorId =
          objIni.GetValue(
          Application.ProductName,
          "EditorID",
          "0" );

        if( AppCommon.EditorId.Trim().Length != 2 ) {
          AppCommon.EditorId = "0";
        }

        //ログイン画面の表示
        FormDlgLogin objFormDlg =
          new FormDlgLogin(
          strPW1,
          strPW2,
          objDataTable1.DefaultView,
          "itm_name1",
          "itm_id2" );
        objFormDlg.EditorId = AppCommon.EditorId;
        objFormDlg.ShowDialog( this );

        // On OK, the login result is copied into AppCommon and the chosen id is written back to
        // the ini file. On cancel, SrcFileName is left unchanged, although the children were
        // already closed.
        if( objFormDlg.DialogResult == DialogResult.OK ) {
          AppCommon.EditMode = objFormDlg.EditMode;
          AppCommon.EditorId = objFormDlg.EditorId;
          AppCommon.EditorName = objFormDlg.EditorName;
          objIni.WriteValue(
            Application.ProductName,
            "EditorID",
            AppCommon.EditorId );
        } else {
          return;
        }
      } else {
        return;
      }

      // SrcFileName is set only after a successful login; the two refresh calls below read it.
      AppCommon.SrcFileName = strSrcFileName;

      //タイトル バーの制御
      setupTitleBar();

      //メニュー／ツールバーの制御
      setupMenuAndToolBar();

      Cursor.Current = Cursors.Default;
    }

    /// <summary>
    /// 編集対象のファイルを閉じるを行います
    /// </summary>
    private void menuFileClose_Click( object sender, EventArgs e ) {
      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      // Clearing SrcFileName is what disables the file-dependent menus and shows the plain title
      // in the two calls below.
      AppCommon.SrcFileName = "";

      //タイトル バーの制御
      setupTitleBar();

      //メニュー／ツールバーの制御
      setupMenuAndToolBar();

      Cursor.Current = Cursors.Default;
    }

    /// <summary>
    /// 新しいデータ ファイルの作成を行います
    /// </summary>
    private void menuFileCreate_Click( object sender, EventArgs e ) {
      // Counts the results of creation, zero-length conversion and the optional replication steps,
      // and shows one message at the end.
      Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();

      Telsano.Data.AwDao objDao = new Telsano.Data.AwDao();

      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      string strOldFileName = AppCommon.SrcFileName;
      string strFileName =
        AwFileDialog.GetSaveFileName(
        "Data File Name",
        "",
        "",
        "Data File (*.mdb)|*.mdb"
        );

      if( strFileName != "" ) {
        // Creating over the currently open file is refused. Any other existing file at the chosen
        // path is deleted first, so the new file replaces it.
        if( strFileName == strOldFileName ) {
          //同一ファイルかを確認
          string str1 = "File selection is not right.    ";
          MessageBox.Show(
            str1,
            "Confirmation",
            MessageBoxButtons.OK,
            MessageBoxIcon.Information );
          return;
        } else {
          if( System.IO.File.Exists( strFileName ) ) {
            System.IO.File.Delete( strFileName );
          }
        }

        //ファイルの作成
        Cursor.Current = Cursors.WaitCursor;
        bool bolRet;
        bolRet = createNewDataFile( strFileName );
        objBoolCount.AddValue( bolRet );

        // Runs on the newly built file, and its result is counted with the creation result.
        bolRet = objDao.ConvertToAllowZeroLength( strFileName );
        objBoolCount.AddValue( bolRet );
        Cursor.Current = Cursors.Default;
      } else {
        return;
      }

      string str2 = "Do you convert it to a data file for replication?    ";
      DialogResult drt = MessageBox.Show(
        str2,
        "Confirmation",
        MessageBoxButtons.YesNo,
        MessageBoxIcon.Information,
        MessageBoxDefaultButton.Button2 );
      // Replication path: convert the new file to a design master, move it to StartupPath\temp,
      // then build a replica from that copy back under the chosen name. Any earlier temp file is
      // deleted first because File.Move throws when the destination exists. The dialog's default
      // button is No.
      if( drt == DialogResult.Yes ) {
        bool bolRet = objDao.ConvertToDesignMaster( strFileName );
        objBoolCount.AddValue( bolRet );

        System.IO.File.Delete( Application.StartupPath + "\\temp" );
        System.IO.File.Move(
          strFileName,
          Application.StartupPath + "\\temp" );

        bolRet = objDao.MakeReplica(
          Application.StartupPath + "\\temp",
          strFileName );
        objBoolCount.AddValue( bolRet );
      }

      // Shows the success message only when every counted step succeeded.
      if( objBoolCount.FalseCount == 0 ) {
        string strInfo = "Data File was created. Please execute it from the menu if you open the file.    ";
        DialogResult result = MessageBox.Show(
          strInfo,
          "Confirmation",
          MessageBoxButtons.OK,
          MessageBoxIcon.Information );
      } else {
        string strInfo = "An error occurred.    ";
        MessageBox.Show(
          strInfo,
          "Confirmation",
          MessageBoxButtons.OK,
          MessageBoxIcon.Information );
      }
    }

    /// <summary>
    /// 選択したデータ ファイルを圧縮 (最適化) を行います
    /// </summary>
    private void menuFileCompact_Click( object sender, EventArgs e ) {
      Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();

      Telsano.Data.AwDao objDao = new Telsano.Data.AwDao();

      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      string strFileName = "";

      //ファイル指定ウィンドウの表示
      strFileName =
        AwFileDialog.GetOpenFileName(
        "Data File Name",
        "",
        "Data File (*.mdb)|*.mdb"
        );
      // A cancelled dialog returns an empty string, which ends the operation silently.
      if( strFileName == "" ) {
        return;
      }

      //データ ファイルの圧縮
      Cursor.Current = Cursors.WaitCursor;
      bool bolRet;
      bolRet = objDao.CompactDatabase( strFileName );
      objBoolCount.AddValue( bolRet );
      Cursor.Current = Cursors.Default;

      string strInfo;
      if( objBoolCount.FalseCount == 0 ) {
        strInfo = "Data file was compacted.    ";
      } else {
        strInfo = "An error occurred.    ";
      }

      MessageBox.Show(
        strInfo,
        "Confirmation",
        MessageBoxButtons.OK,
        MessageBoxIcon.Information );
    }

    /// <summary>
    /// 選択したデータ ファイルの同期(Design Master)を行います
    /// </summary>
    private void menuFileSynchronize_Click( object sender, EventArgs e ) {
      Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();

      Telsano.Data.AwDao objDao = new Telsano.Data.AwDao();

      string strInfo;
      string strSrcFileName = "";
      string strDstFileName = "";

      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      //ファイル指定ウィンドウの表示
      strSrcFileName =
        AwFileDialog.GetOpenFileName(
        "Source Data File of Synchronization",
        "",
        "Data File (*.mdb)|*.mdb"
        );
      if( strSrcFileName == "" ) {
        return;
      }
      strDstFileName =
        AwFileDialog.GetOpenFileName(
        "Destination Data File of Synchronization",
        "",
        "Data File (*.mdb)|*.mdb"
        );
      if( strDstFileName == "" ) {
        return;
      }

      // The source and destination must be different files; the same path in both dialogs is
      // refused.
      if( strSrcFileName == strDstFileName ) {
        //異なるファイルかを確認
        strInfo = "Data file selection is not right.    ";
        MessageBox.Show(
          strInfo,
          "Confirmation",
          MessageBoxButtons.OK,
          MessageBoxIcon.Information );
        return;
      }

      // The message lists both paths, separated by \r line breaks, so the user can confirm the
      // direction before anything runs.
      strInfo = "Synchronous processing of the following data files is executed.    \r\r";
      strInfo = strInfo + strSrcFileName + "    \r" + strDstFileName + "    \r\r";
      strInfo = strInfo + "Do you permit it?    ";

      DialogResult drt = MessageBox.Show(
        strInfo,
        "Confirmation",
        MessageBoxButtons.OKCancel,
        MessageBoxIcon.Information );
      // Only OK continues; Cancel, or closing the box, ends without synchronizing.
      if( drt == DialogResult.Cancel ) {
        return;
      }

      //ファイルの同期
      Cursor.Current = Cursors.WaitCursor;
      bool bolRet;
      bolRet = objDao.Synchronize( strSrcFileName, strDstFileName );
      objBoolCount.AddValue( bolRet );
      Cursor.Current = Cursors.Default;

      if( objBoolCount.FalseCount == 0 ) {
        strInfo = "Synchronous processing of the data file was completed.    ";
      } else {
        strInfo = "An error occurred.    ";
      }

      MessageBox.Show(
        strInfo,
        "Confirmation",
        MessageBoxButtons.OK,
        MessageBoxIcon.Information );
    }

    /// <summary>
    /// 選択したデータ ファイルからレプリカを作成します
    /// </summary>
    private void menuFileCreateReplica_Click( object sender, EventArgs e ) {
      Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();

      Telsano.Data.AwDao objDao = new Telsano.Data.AwDao();

      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      string strInfo;
      string strSrcFileName = "";
      string strDstFileName = "";

      //ファイル指定ウィンドウの表示
      strSrcFileName =
        AwFileDialog.GetOpenFileName(
        "Source Data File",
        "",
        "Data File (*.mdb)|*.mdb"
        );
      if( strSrcFileName == "" ) {
        return;
      }
      strDstFileName =
        AwFileDialog.GetSaveFileName(
        "New Data File",
        "",
        "",
        "Data File (*.mdb)|*.mdb"
        );
      if( strDstFileName == "" ) {
        return;
      }

      // The new replica must go to a different path from its source.
      if( strSrcFileName == strDstFileName ) {
        //異なるファイルかを確認
        strInfo = "Data file selection is not right.    ";
        MessageBox.Show(
          strInfo,
          "Confirmation",
          MessageBoxButtons.OK,
          MessageBoxIcon.Information );
        return;
      }

      //レプリカの作成
      Cursor.Current = Cursors.WaitCursor;
      bool bolRet;
      // The source is converted to a design master before the replica is made. Only the
      // MakeReplica result reaches the counter, so it alone decides the message.
      objDao.ConvertToDesignMaster( strSrcFileName );
      bolRet = objDao.MakeReplica( strSrcFileName, strDstFileName );
      objBoolCount.AddValue( bolRet );
      Cursor.Current = Cursors.Default;

      if( objBoolCount.FalseCount == 0 ) {
        strInfo = "Replica was created.    ";
      } else {
        strInfo = "An error occurred.    ";
      }

      MessageBox.Show(
        strInfo,
        "Confirmation",
        MessageBoxButtons.OK,
        MessageBoxIcon.Information );
    }

    /// <summary>
    /// 郵便番号ファイルを変換してデータ ファイルを作成します
    /// </summary>
    private void menuFileCreateZipCode_Click( object sender, EventArgs e ) {
    }

    /// <summary>
    /// システムの終了を行います
    /// </summary>
    private void menuFileExit_Click( object sender, EventArgs e ) {
      // Exit is cancelled if any child window refuses to close; otherwise Close triggers
      // FormMain_FormClosing.
      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      Close();
    }
    #endregion

    #region 編集メニューのイベント
    /// <summary>
    /// 個人情報の編集を行います
    /// </summary>
    private void menuEditPsn_Click( object sender, EventArgs e ) {
      //個人情報編集画面の作成
      FormEditPsn objFormEditPsn = new FormEditPsn();

      // A null tag means only one personal-data editor can be open; later requests activate it.
      showMdiChild( objFormEditPsn, null );
    }

    /// <summary>
    /// アイテム 1 情報の編集を行います
    /// </summary>
    private void menuEditItm1_Click( object sender, EventArgs e ) {
      //アイテム 1 情報編集画面の作成
      FormEditItm objFormEditItm = new FormEditItm( "201" );

      // "201" matches the seeded itmtbl row for item 1, and tag "1" keeps this window apart from
      // the item 2 and 3 editors.
      showMdiChild( objFormEditItm, "1" );
    }

    /// <summary>
    /// アイテム 2 情報の編集を行います
    /// </summary>
    private void menuEditItm2_Click( object sender, EventArgs e ) {
      //アイテム 2 情報編集画面の作成
      FormEditItm objFormEditItm = new FormEditItm( "202" );

      showMdiChild( objFormEditItm, "2" );
    }

    /// <summary>
    /// アイテム 3 情報の編集を行います
    /// </summary>
    private void menuEditItm3_Click( object sender, EventArgs e ) {
      //アイテム 3 情報編集画面の作成
      FormEditItm objFormEditItm = new FormEditItm( "203" );

      showMdiChild( objFormEditItm, "3" );
    }
    #endregion

    #region プレビューメニューのイベント
    /// <summary>
    /// 個人情報のプレビューを行います
    /// </summary>
    private void menuPreview01_Click( object sender, EventArgs e ) {
    }

    /// <summary>
    /// アイテム 1 で個人情報リストのプレビューを行います
    /// </summary>
    private void menuPreview02_Click( object sender, EventArgs e ) {
    }

    /// <summary>
    /// アイテム 2 で個人情報リストのプレビューを行います
    /// </summary>
    private void menuPreview03_Click( object sender, EventArgs e ) {
    }

    /// <summary>
    /// アイテム 3 で個人情報リストのプレビューを行います
    /// </summary>
    private void menuPreview04_Click( object sender, EventArgs e ) {
    }
    #endregion

    #region セットアップメニューのイベント
    /// <summary>
    /// 編集者の管理を行います
    /// </summary>
    private void menuSetupEditor_Click( object sender, EventArgs e ) {
      // Children are closed before the editor dialog opens. Afterwards the title is rebuilt,
      // because the current editor's name may have changed.
      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      //編集者情報編集画面（ダイアログ）の作成
      FormDlgSetupEditor objFormDlgSetupEditor =
        new FormDlgSetupEditor();
      objFormDlgSetupEditor.ShowDialog( this );

      //タイトル バーの制御
      //編集者名が編集されている可能性があるため
      setupTitleBar();
    }

    /// <summary>
    /// データのパスワードの管理を行います
    /// </summary>
    private void menuSetupPassword_Click( object sender, EventArgs e ) {
      // Reads both passwords from stmtbl inside one explicit Open and Close; each scalar query
      // returns the first row's value.
      if( !AwFormUtility.CloseMdiChildren( this ) ) {
        return;
      }

      //パスワードの取得
      Telsano.Data.AwDbData objDbData =
        new Telsano.Data.AwDbData( AppCommon.SrcFileName );
      objDbData.Open();

      //一般ユーザ ( 編集者ユーザ ) のパスワードの取得
      string strSql =
        "SELECT stm_password1 FROM stmtbl";
      string strPW1 = objDbData.ExecuteScalar( strSql, false ).ToString();

      //管理者ユーザのパスワード
      strSql =
        "SELECT stm_password2 FROM stmtbl";
      string strPW2 = objDbData.ExecuteScalar( strSql, false ).ToString();

      objDbData.Close();

      //データ ファイルのパスワード管理画面の表示
      FormDlgSetupPW objFormDlg =
        new FormDlgSetupPW(
        strPW1,
        strPW2 );
      objFormDlg.ShowDialog( this );

      if( objFormDlg.DialogResult == DialogResult.OK ) {
        // Reopens the same AwDbData. Each UPDATE has no WHERE clause and so sets the column in
        // every stmtbl row. Null passwords become empty strings, and quotes are doubled to keep
        // the literal intact.
        Telsano.Utility.AwBoolCount objBoolCount = new AwBoolCount();
        objBoolCount.AddValue( objDbData.Open() );
        strSql =
          "UPDATE stmtbl" +
          " SET stm_password1 = '" +
          ( objFormDlg.GeneralNewPassword ?? "" ).Replace( "'", "''" ) +
          "'";
        objBoolCount.AddValue( objDbData.Execute( strSql, false ) );

        strSql =
          "UPDATE stmtbl" +
          " SET stm_password2 = '" +
          ( objFormDlg.AdminNewPassword ?? "" ).Replace( "'", "''" ) +
          "'";
        objBoolCount.AddValue( objDbData.Execute( strSql, false ) );

        objDbData.Close();

        string strInfo;
        if( objBoolCount.FalseCount == 0 ) {
          strInfo = "Password of data file was set.    ";
        } else {
          strInfo = "An error occurred.    ";
        }
        MessageBox.Show(
          strInfo,
          "Confirmation",
          MessageBoxButtons.OK,
          MessageBoxIcon.Information );
      }
    }
    #endregion

    #region ヘルプメニューのイベント
    /// <summary>
    /// Read Me を開きます
    /// </summary>
    private void menuHelpReadme_Click( object sender, EventArgs e ) {
      // The readme is opened through the shell; any exception, not only a missing file, produces
      // the not-found message.
      try {
        System.Diagnostics.Process.Start(
          Application.StartupPath + "\\Readme_En.txt" );
      }
      catch {
        string strInfo = "Readme file is not found.    ";
        MessageBox.Show(
          strInfo,
          "Confirmation",
          MessageBoxButtons.OK,
          MessageBoxIcon.Information );
      }
    }

    /// <summary>
    /// 最新版を確認を行います
    /// </summary>
    private void menuHelpUpdateCheck_Click( object sender, EventArgs e ) {
    }

    /// <summary>
    /// Web サイトを開きます
    /// </summary>
    private void menuHelpWebsite_Click( object sender, EventArgs e ) {
      // Opens the site through the shell, and any exception is swallowed without a message.
      try {
        System.Diagnostics.Process.Start( "http://www.vendor.example/en/" );
      }
      catch {
      }
    }

    /// <summary>
    /// Data Manager について表示を行います
    /// </summary>
    private void menuHelpAbout_Click( object sender, EventArgs e ) {
      //このアプリケーションのヴァージョン情報表示
      FormDlgAbout objFormDlg = new FormDlgAbout();
      objFormDlg.ShowDialog( this );
    }
    #endregion

    #region ツールバーのイベント
    /// <summary>
    /// The toolbar buttons forward to the matching menu handlers with null sender and arguments;
    /// those handlers do not read either one.
    /// </summary>
    private void toolStripButtonOpen_Click( object sender, EventArgs e ) {
      menuFileOpen_Click( null, null );
    }

    private void toolStripButtonPsn_Click( object sender, EventArgs e ) {
      menuEditPsn_Click( null, null );
    }

    private void toolStripButtonHelp_Click( object sender, EventArgs e ) {
      menuHelpReadme_Click( null, null );
    }
    #endregion
  }
}

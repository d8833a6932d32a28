' Shows a print preview of the person list, grouped and paged by one of three item categories. On
' load, the form restores its position and size, and loadData fills a DataView from psntbl. The
' view gets computed columns, the filter passed in, and a sort chosen by _itemGroupId.
' AwDbPrintSupport then splits that view into pages of at most _pageRowMax rows, grouped by the
' item name column. The preview control raises CurrentPageChanged, which drawDocument handles by
' drawing the current page's rows from the view. The toolbar clear and search buttons rebuild the
' print support and page count afterwards, and closing saves the form's position and size.
Imports Telsano.Utility
Imports Telsano.Data
Imports Telsano.PrintPreview

Namespace DataMgr
Public Class FormPrv02
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only "201", "202" and "203" are handled; the value picks the sort keys, the title and the
    ''' grouping column.
    ''' </summary>
    Private _itemGroupId As String
    ''' <summary>
    ''' Data source for psntbl; its View becomes _dv after a successful Fill.
    ''' </summary>
    Private _dbExData As AwDbExData
    ''' <summary>
    ''' Rows in this view's filter and sort order are what both the print support and drawDocument
    ''' index into.
    ''' </summary>
    Private _dv As DataView
    ''' <summary>
    ''' Rebuilt whenever the view's rows may have changed; it supplies the page count, the rows per
    ''' page, each page's first row index and its group value.
    ''' </summary>
    Private _printSupport As AwDbPrintSupport
    ''' <summary>
    ''' Used both as the print support page size and as the number of row boxes drawn, so the layout
    ''' and the pagination agree.
    ''' </summary>
    Private _pageRowMax As Integer = 50
    ''' <summary>
    ''' Initial RowFilter for the view; an empty string leaves every row visible.
    ''' </summary>
    Private _filter As String = ""

    Public Sub New(ByVal itemGroupId As String, ByVal filterText As String)
        MyBase.New()

        InitializeComponent()

        _itemGroupId = itemGroupId
        _filter = filterText
    End Sub

    ' Load data
    Private Function loadData() As Boolean

        ' Opens the file named by AppCommon.SrcFileName and targets the psntbl table.
        _dbExData = New AwDbExData(AppCommon.SrcFileName, "psntbl")

        'SQL文
        Dim selectSql As String = "SELECT *, "
        ' Scalar subqueries turn each person's item ids into names and sort keys; itm_id1 selects
        ' the category: '201' to '203' for the three items, '101' for the editor.
        selectSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, "
        selectSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, "
        selectSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, "
        selectSql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, "
        selectSql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, "
        selectSql += "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, "
        selectSql += "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor "
        selectSql += "FROM psntbl"

        ' A False result makes the Load handler close the form.
        If Not _dbExData.Fill(selectSql) Then
            Return False
        End If

        'ID項目を追加
        Dim columnId As New DataColumn
        ' Computed column, for example psn_id1 "A" and psn_id2 "7" give "A-7".
        With columnId
            .ColumnName = "x_psn_id"
            .DataType = GetType(System.String)
            Dim expression As String
            expression = "psn_id1 + '-' + psn_id2"
            .Expression = expression
        End With
        _dbExData.View.Table.Columns.Add(columnId)

        '住所項目を追加
        Dim columnAddress As New DataColumn
        ' ISNULL substitutes an empty string for a missing address part before concatenation.
        With columnAddress
            .ColumnName = "x_psn_address"
            .DataType = GetType(System.String)
            Dim expression As String
            expression = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')"
            .Expression = expression
        End With
        _dbExData.View.Table.Columns.Add(columnAddress)

        ' One space-separated text holding the ID, names, contacts, item names and editor; it
        ' references x_psn_id, so that column has to be added first.
        Dim columnFilter As New DataColumn
        With columnFilter
            .ColumnName = "x_psn_filter"
            .DataType = GetType(System.String)
            Dim expression As String
            expression = "x_psn_id"
            expression += " + ' ' + ISNULL(psn_name1, '')"
            expression += " + ' ' + ISNULL(psn_name2, '')"
            expression += " + ' ' + ISNULL(psn_zip, '')"
            expression += " + ' ' + ISNULL(psn_address1, '')"
            expression += " + ' ' + ISNULL(psn_address2, '')"
            expression += " + ' ' + ISNULL(psn_phone1, '')"
            expression += " + ' ' + ISNULL(psn_phone2, '')"
            expression += " + ' ' + ISNULL(psn_phone3, '')"
            expression += " + ' ' + ISNULL(psn_mail1, '')"
            expression += " + ' ' + ISNULL(psn_mail2, '')"
            expression += " + ' ' + ISNULL(psn_website, '')"
            expression += " + ' ' + ISNULL(x_psn_itm1, '')"
            expression += " + ' ' + ISNULL(x_psn_itm2, '')"
            expression += " + ' ' + ISNULL(x_psn_itm3, '')"
            expression += " + ' ' + ISNULL(psn_other, '')"
            expression += " + ' ' + ISNULL(x_psn_editor, '')"
            .Expression = expression
        End With
        _dbExData.View.Table.Columns.Add(columnFilter)

        _dv = _dbExData.View

        ' Apply filter condition
        _dv.RowFilter = _filter

        ' Apply row order.
        Dim order As String = ""
        ' Sorting on the chosen item's sort key, then its id, keeps each group's rows adjacent;
        ' name and ID break ties. For "201" the result is "x_psn_itm1_sort, psn_itm1_id,
        ' psn_name1, x_psn_id".
        Select Case _itemGroupId
            Case "201"            ' Case List by Item 1
                order += "x_psn_itm1_sort"
                order += ", psn_itm1_id"
            Case "202"            ' Case List by Item 2
                order += "x_psn_itm2_sort"
                order += ", psn_itm2_id"
            Case "203"            ' Case List by Item 3
                order += "x_psn_itm3_sort"
                order += ", psn_itm3_id"
        End Select
        order += ", psn_name1"
        order += ", x_psn_id"
        _dv.Sort = order

        Return True
    End Function

    ' Draw Document
    Private Sub drawDocument(ByVal e As AwGraphicsEventArgs)

        Dim col = New SolidBrush(Color.Black)

        Dim pageRowCount As Integer         '１頁の行数
        Dim firstRowIndex As Integer        '１頁の開始行インデックス
        ' VB array bounds give indexes 0 to _pageRowMax; only 1 to _pageRowMax are used.
        Dim rowBoxPosY(_pageRowMax) As Single     '各行ボックスYの開始位置
        Dim toraPosY As Single              '罫線YX位置
        Dim toraSizeH As Single          '罫線縦横サイズ
        Dim a4SizeHeightMM As Single
        Dim lineHeight As Single        '行高さ
        Dim lineText As String

        Dim penToraThin As New Pen(Color.Black, 0.1)
        Dim penToraNormal As New Pen(Color.Black, 0.2)
        Dim penToraBold As New Pen(Color.Black, 0.3)
        Dim strLeft As New StringFormat
        Dim strCenter As New StringFormat
        Dim strRight As New StringFormat
        Dim strPageNo As New StringFormat
        strLeft.Alignment = StringAlignment.Near
        strCenter.Alignment = StringAlignment.Center
        strRight.Alignment = StringAlignment.Far
        strLeft.FormatFlags = StringFormatFlags.NoWrap
        strCenter.FormatFlags = StringFormatFlags.NoWrap
        strRight.FormatFlags = StringFormatFlags.NoWrap
        strPageNo.FormatFlags = StringFormatFlags.LineLimit

        ' All coordinates are millimetres on an A4 page.
        a4SizeHeightMM = 297

        '各行の長さを計算する
        toraPosY = 42   '罫線Y開始(MM単位）
        toraSizeH = 18  '罫線縦サイズ
        ' With the defaults, (297 - 42 - 18) / 50 = 4.74 mm per row.
        lineHeight = (a4SizeHeightMM - toraPosY - toraSizeH) / _pageRowMax  '行の高さ

        'それぞれの行Y位置配列に保存する
        Dim i As Integer
        For i = 1 To _pageRowMax
            ' Row 1 starts at 42 mm and row 2 at 46.74 mm, each one line height below the
            ' previous.
            rowBoxPosY(i) = toraPosY + lineHeight * (i - 1)
        Next

        lineText = ""

        '外枠罫線
        e.Graphics.DrawRectangle(penToraNormal, 15, 23, 180, 10)

        '内枠罫線
        e.Graphics.DrawRectangle(penToraNormal, 15, 37, 180, 242)

        '各行罫線
        For i = 1 To _pageRowMax
            ' One horizontal rule at the top of each row box, across the 180 mm width.
            e.Graphics.DrawLine(penToraThin, 15, rowBoxPosY(i), 195, rowBoxPosY(i))
        Next

        '縦罫線
        e.Graphics.DrawLine(penToraThin, 35, 37, 35, 279)
        ' Column boundaries at 35, 75 and 100 mm match the header and detail rectangles below.
        e.Graphics.DrawLine(penToraThin, 75, 37, 75, 279)
        e.Graphics.DrawLine(penToraThin, 100, 37, 100, 279)

        'Write headline.
        lineText = Me.Text
        ' Me.Text was set in the Load handler according to the item group.
        e.Graphics.DrawString(lineText, New Font("Arial Black", 12), col, New RectangleF(15, 15, 180, 5), strCenter)

        '印刷日付
        lineText = "Printed Date " + Date.Now.ToString("g")
        ' Uses the same rectangle as the title but right-aligned, so it sits at the right edge.
        e.Graphics.DrawString(lineText, New Font("Arial", 7), col, New RectangleF(15, 15, 180, 5), strRight)

        'Write Group Name.
        lineText = _printSupport.GetPageGroupingValue(awPrintPreview1.PageNumber).ToString
        ' The group value is the grouping column's value for the rows on this page.
        e.Graphics.DrawString(lineText, New Font("Arial", 11), Brushes.Black, New RectangleF(18, 26, 100, 5), strLeft)

        '項目名表示
        e.Graphics.DrawString("ID", New Font("Arial", 9), Brushes.Black, New RectangleF(15, 38, 20, 5), strCenter)
        e.Graphics.DrawString("Name", New Font("Arial", 9), Brushes.Black, New RectangleF(35, 38, 40, 5), strCenter)
        e.Graphics.DrawString("Zip Code", New Font("Arial", 9), Brushes.Black, New RectangleF(75, 38, 25, 5), strCenter)
        e.Graphics.DrawString("Address", New Font("Arial", 9), Brushes.Black, New RectangleF(100, 38, 95, 5), strCenter)

        '１頁の行数を取得する
        pageRowCount = _printSupport.GetPageRowCount(awPrintPreview1.PageNumber)

        '１頁の開始行インデックスを取得
        firstRowIndex = _printSupport.GetPageFirstRowIndex(awPrintPreview1.PageNumber)

        '明細データを描画する
        For i = 1 To pageRowCount

            'ID
            lineText = _dv.Item(firstRowIndex).Item("x_psn_id").ToString
            ' Text starts 2 mm right of the column edge and 1 mm below the row top.
            e.Graphics.DrawString(lineText, New Font("Arial", 9), Brushes.Black, New RectangleF(17, rowBoxPosY(i) + 1, 18, 5), strLeft)

            '漢字本名
            lineText = _dv.Item(firstRowIndex).Item("psn_name1").ToString
            e.Graphics.DrawString(lineText, New Font("Arial", 9), Brushes.Black, New RectangleF(37, rowBoxPosY(i) + 1, 38, 5), strLeft)

            '郵便番号
            lineText = "" & _dv.Item(firstRowIndex).Item("psn_zip").ToString
            e.Graphics.DrawString(lineText, New Font("Arial", 9), Brushes.Black, New RectangleF(77, rowBoxPosY(i) + 1, 23, 5), strLeft)

            'Address
            lineText = _dv.Item(firstRowIndex).Item("psn_address1").ToString + " " + _dv.Item(firstRowIndex).Item("psn_address2").ToString
            e.Graphics.DrawString(lineText, New Font("Arial", 9), Brushes.Black, New RectangleF(102, rowBoxPosY(i) + 1, 93, 5), strLeft)

            'Set next row data.
            firstRowIndex += 1
        Next

        'Write page number.
        Dim pageNumber As Integer = awPrintPreview1.PageNumber
        Dim pageNumberMax As Integer = awPrintPreview1.PageCount
        lineText = pageNumber.ToString + " / " + pageNumberMax.ToString
        ' The footer shows the current page out of the total, for example "2 / 5".
        e.Graphics.DrawString(lineText, New Font("Arial", 8.5), Brushes.Black, New RectangleF(15, 282, 180, 5), strCenter)
    End Sub

    Private Sub FormPrv02_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '----- フォーム情報を復元
        Dim formSetting As New AwFormSetting
        ' Location and size are restored before the data loads.
        formSetting.RestoreLocation(Me)
        formSetting.RestoreSize(Me)

        'Load data.
        If Not loadData() Then
            ' BeginInvoke defers Close until the Load handler has returned.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If

        ' The grouping column matches the sort chosen in loadData for the same id.
        Select Case _itemGroupId
            Case "201"            ' Case List by Item 1
                Me.Text = "List by Item 1"
                _printSupport = New AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm1")
            Case "202"            ' Case List by Item 2
                Me.Text = "List by Item 2"
                _printSupport = New AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm2")
            Case "203"            ' Case List by Item 3
                Me.Text = "List by Item 3"
                _printSupport = New AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm3")
        End Select

        ' The preview needs the page count before Refresh so it can raise drawing for valid pages.
        awPrintPreview1.PageCount = _printSupport.GetPageCount

        '描画を更新する
        awPrintPreview1.Refresh()
    End Sub

    Private Sub FormPrv02_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        '----- フォーム情報を保存
        Dim formSetting As New AwFormSetting
        ' Saves the form's current location and size.
        formSetting.SaveLocation(Me)
        formSetting.SaveSize(Me)
    End Sub

    Private Sub toolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBar1.ButtonClick
        ' Buttons are identified by position: 0 clears the filter and 1 opens the search dialog
        ' with the data source.
        Select Case (toolBar1.Buttons.IndexOf(e.Button))

            Case 0  ' 検索条件クリア

                _dv.RowFilter = ""

            Case 1  ' 検索

                Dim searchForm As New FormDlgSearch(_dbExData)

                ' ユーザーの検索方法選択を待つ
                searchForm.ShowDialog(Me)
                searchForm.Dispose()
        End Select

        ' 更新されたDataViewから再度PrintSupportを作成する
        Select Case _itemGroupId
            Case "201"            ' Case List by Item 1
                _printSupport = New AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm1")
            Case "202"            ' Case List by Item 2
                _printSupport = New AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm2")
            Case "203"            ' Case List by Item 3
                _printSupport = New AwDbPrintSupport(_dv, _pageRowMax, "x_psn_itm3")
        End Select

        awPrintPreview1.PageCount = _printSupport.GetPageCount

        '描画を更新する
        awPrintPreview1.Refresh()
    End Sub

    Private Sub awPrintPreview1_CurrentPageChanged(ByVal sender As Object, ByVal e As Telsano.PrintPreview.AwGraphicsEventArgs) Handles awPrintPreview1.CurrentPageChanged
        ' drawDocument reads the page to draw from awPrintPreview1.PageNumber.
        drawDocument(e)
    End Sub
End Class
End Namespace

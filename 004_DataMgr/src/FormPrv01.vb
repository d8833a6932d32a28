' Shows a print preview of person records as bordered cards, with up to _pageRowMax cards per
' page. On load the form restores its saved position and size. loadData then queries psntbl, looks
' up item and editor names in itmtbl, adds computed columns, and gives the shared DataView _dv the
' constructor's filter and a name-then-ID sort. An AwDbPrintSupport built over _dv and _pageRowMax
' splits the rows into pages. The preview control raises CurrentPageChanged for each page, and
' drawDocument renders it. The toolbar clears the filter or opens a search dialog, then rebuilds
' the paging, because the filtered row count sets the page count.
Imports System.Data
Imports System.Drawing

Imports Telsano.PrintPreview
Imports Telsano.Data

Public Class FormPrv01

    '-------------------------------------------------------------------------------
    '  Declarasion of variables.
    '-------------------------------------------------------------------------------

    ' Data for access.

    Private _dbExData As AwDbExData
    ''' <summary>
    ''' Filtered and sorted view that both the print support and drawDocument index, so row
    ''' positions follow this view's order.
    ''' </summary>
    Private _dv As DataView

    '-------------------------------------------------------------------------------
    '  Constructor.
    '-------------------------------------------------------------------------------

    Public Sub New(ByVal filterText As String)

        InitializeComponent()

        ' Held until loadData applies it as the RowFilter. It must be valid DataView filter syntax
        ' over the table's columns, computed x_ columns included.
        _filter = filterText

    End Sub

#Region "Private"

    '-------------------------------------------------------------------------------
    '  Declarasion of variables.
    '-------------------------------------------------------------------------------

    Private _printSupport As AwDbPrintSupport
    ''' <summary>
    ''' Rows per page, used both for paging and for card spacing: 249 / 5 gives a 49.8 pitch, which
    ''' clears the 47-unit card (+2 to +47). A value of 6 would give a 41.5 pitch, and the cards
    ''' would overlap.
    ''' </summary>
    Private _pageRowMax As Integer = 5

    Private _filter As String = ""

    '-------------------------------------------------------------------------------
    '  Load data.
    '-------------------------------------------------------------------------------
    Private Function loadData() As Boolean

        ' Returns False only when Fill fails, and the Load handler then closes the form. On
        ' success, _dv holds every psntbl column plus the lookup and computed columns, filtered
        ' and sorted.
        Dim sql As String

        _dbExData = New AwDbExData(AppCommon.SrcFileName, "psntbl")

        ' Select command.
        sql = "SELECT *, "
        ' Each scalar subquery turns one code on the person row into its name: itm_id1 picks the
        ' code group and itm_id2 matches the code. A code with no itmtbl row yields NULL, which
        ' the ISNULL calls below replace with ''.
        sql = sql & "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1, "
        sql = sql & "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2, "
        sql = sql & "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3, "
        ' Same lookups as above, but they return itm_sort instead of the display name.
        sql = sql & "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '201' AND itm_id2 = psn_itm1_id) AS x_psn_itm1_sort, "
        sql = sql & "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '202' AND itm_id2 = psn_itm2_id) AS x_psn_itm2_sort, "
        sql = sql & "(SELECT itm_sort FROM itmtbl WHERE itm_id1 = '203' AND itm_id2 = psn_itm3_id) AS x_psn_itm3_sort, "
        ' The editor lookup uses group '101'. It is the last select item, so it has no trailing
        ' comma before FROM.
        sql = sql & "(SELECT itm_name1 FROM itmtbl WHERE itm_id1 = '101' AND itm_id2 = psn_editor_id) AS x_psn_editor "
        sql = sql & "FROM psntbl"

        ' On failure no computed columns are added and _dv stays unset.
        If _dbExData.Fill(sql) = False Then
            Return False
        End If

        ' Append column.
        Dim col As DataColumn
        Dim strExpression As String

        ' Expression columns are evaluated by the DataTable itself and are recomputed when their
        ' source columns change.
        col = New DataColumn
        col.ColumnName = "x_psn_id"
        col.DataType = GetType(System.String)
        ' For psn_id1 = 'A' and psn_id2 = '7' the value is 'A-7'.
        strExpression = "psn_id1 + '-' + psn_id2"
        col.Expression = strExpression
        _dbExData.View.Table.Columns.Add(col)

        col = New DataColumn
        col.ColumnName = "x_psn_address"
        col.DataType = GetType(System.String)
        ' A missing part becomes ''. For example, psn_address1 'X' with a null psn_address2 gives
        ' 'X'.
        strExpression = "ISNULL(psn_address1, '') + ISNULL(psn_address2, '')"
        col.Expression = strExpression
        _dbExData.View.Table.Columns.Add(col)

        ' This column must be added after x_psn_id, because its expression refers to that column
        ' and the column has to exist when the expression is set.
        col = New DataColumn
        col.ColumnName = "x_psn_filter"
        col.DataType = GetType(System.String)
        strExpression = "x_psn_id"
        ' Fields are joined with single spaces, and each null field becomes ''. So one RowFilter
        ' condition on x_psn_filter can match text in any of these fields.
        strExpression = strExpression & " + ' ' + ISNULL(psn_name1, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_name2, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_zip, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_address1, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_address2, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_phone1, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_phone2, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_phone3, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_mail1, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_mail2, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_website, '')"
        ' These are the looked-up item names, which can be NULL when no itmtbl row matches.
        strExpression = strExpression & " + ' ' + ISNULL(x_psn_itm1, '')"
        strExpression = strExpression & " + ' ' + ISNULL(x_psn_itm2, '')"
        strExpression = strExpression & " + ' ' + ISNULL(x_psn_itm3, '')"
        strExpression = strExpression & " + ' ' + ISNULL(psn_other, '')"
        strExpression = strExpression & " + ' ' + ISNULL(x_psn_editor, '')"
        col.Expression = strExpression
        _dbExData.View.Table.Columns.Add(col)

        ' Set view.
        _dv = _dbExData.View
        ' The filter is set only after the computed columns exist, because it may refer to them.
        _dv.RowFilter = _filter

        ' Set sort order to view.
        Dim strSort As String
        ' Sorts by name first, then by the combined ID, so people with the same name keep a stable
        ' order.
        strSort = "psn_name1"
        strSort = strSort & ", x_psn_id"
        _dv.Sort = strSort

        ' Return function value
        Return True
    End Function
    ''' <summary>
    ''' Draws one page onto e.Graphics: a header, one card per row on the current page, and a page
    ''' footer. All coordinates are plain numbers in the graphics' current units. The page number
    ''' comes from awPrintPreview1, and row data comes from _printSupport and _dv.
    ''' </summary>
    Private Sub drawDocument(ByVal e As AwGraphicsEventArgs)

        ' Setup brush.
        Dim brush As SolidBrush
        brush = New SolidBrush(Color.Black)

        ' Setup pen.
        Dim pen01 As Pen = New Pen(Color.Black, 0.1F)
        Dim pen02 As Pen = New Pen(Color.Black, 0.2F)
        Dim pen03 As Pen = New Pen(Color.Black, 0.3F)

        Dim rowIndex As Integer

        Dim rowPitch As Single
        Dim rowOffsets() As Single
        Dim rowHeight As Single

        Dim totalHeight As Single

        Dim topMargin As Single
        Dim bottomMargin As Single

        Dim strText As String

        ' Setup FORMAT.
        Dim formatNear As StringFormat
        Dim formatCenter As StringFormat
        Dim formatFar As StringFormat
        Dim formatLarge As StringFormat

        ' Formats are created per call. The three aligned formats use NoWrap, so a long value
        ' stays on one line and is cut off at its cell's rectangle.
        formatNear = New StringFormat
        formatCenter = New StringFormat
        formatFar = New StringFormat
        formatLarge = New StringFormat

        formatNear.Alignment = StringAlignment.Near
        formatCenter.Alignment = StringAlignment.Center
        formatFar.Alignment = StringAlignment.Far

        formatNear.FormatFlags = StringFormatFlags.NoWrap
        formatCenter.FormatFlags = StringFormatFlags.NoWrap
        formatFar.FormatFlags = StringFormatFlags.NoWrap

        ' formatLarge leaves wrapping on. LineLimit drops a last line that would not fit wholly
        ' inside the rectangle. Only the Others value uses it.
        formatLarge.FormatFlags = StringFormatFlags.LineLimit

        ' Calcuration "y offsets" up to "_pageRowMax"
        Dim itemCount As Integer

        topMargin = 27
        bottomMargin = 21

        ' With these margins, totalHeight = 297 - 27 - 21 = 249.
        totalHeight = 297 - topMargin - bottomMargin

        rowPitch = totalHeight / _pageRowMax
        ' ReDim makes indexes 0 to _pageRowMax. Index 0 is left unused, so the array matches the
        ' 1-based row loop below.
        ReDim rowOffsets(_pageRowMax)

        For itemCount = 1 To _pageRowMax
            ' For 5 rows the card tops are 27, 76.8, 126.6, 176.4 and 226.2. The last card ends at
            ' 273.2, above the footer rule at 278.
            rowOffsets(itemCount) = topMargin + (rowPitch * (itemCount - 1))
        Next

        '----------------------------------------------------------
        ' Draw background lines
        '----------------------------------------------------------

        ' Draw TITLE main.
        strText = ""
        strText = strText & "Personal Data List"
        ' The title and the printed date share one rectangle. The title is centered and the date
        ' is right-aligned, so both sit on the same line.
        e.Graphics.DrawString(strText _
                                , New Font("Arial Black", 12) _
                                , brush _
                                , New RectangleF(15, 15, 180, 5) _
                                , formatCenter)


        ' Draw TITLE1.
        strText = "Printed Date " & DateTime.Now.ToString("g")
        ' The "g" format writes the general short date and time in the current culture.
        e.Graphics.DrawString(strText _
                                , New Font("Arial", 7) _
                                , brush _
                                , New RectangleF(15, 15, 180, 5) _
                                , formatFar)

        ' Draw Line Under Title.
        e.Graphics.DrawLine(pen02, 15, 24, 195, 24)

        '----------------------------------------------------------
        ' Draw main.
        '----------------------------------------------------------

        ' Get "addmain" value.
        Dim pageLastIndex As Integer
        Dim pageFirstIndex As Integer

        ' Despite its name, this is the number of rows on the current page, so the last page can
        ' draw fewer cards. A count above _pageRowMax would index past rowOffsets.
        pageLastIndex = _printSupport.GetPageRowCount(awPrintPreview1.PageNumber)
        ' Position in _dv of this page's first row. It advances by one for each card drawn.
        pageFirstIndex = _printSupport.GetPageFirstRowIndex(awPrintPreview1.PageNumber)


        ' Loop start.
        For rowIndex = 1 To pageLastIndex

            ' Draw BOX square.
            e.Graphics.DrawRectangle(pen01, 17.5, rowOffsets(rowIndex) + 2, 175, 45)

            ' Draw BOX line.
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 7, 192.5, rowOffsets(rowIndex) + 7)
            ' Horizontal rules every 5 units make 5-high cells. The +27 rule spans only the right
            ' half, and the +37 and +42 rules only the left half. This leaves a 10-high Address
            ' cell (+22 to +32) on the left and a 15-high Others cell (+32 to +47) on the right.
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 12, 192.5, rowOffsets(rowIndex) + 12)
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 17, 192.5, rowOffsets(rowIndex) + 17)
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 22, 192.5, rowOffsets(rowIndex) + 22)
            e.Graphics.DrawLine(pen01, 105, rowOffsets(rowIndex) + 27, 192.5, rowOffsets(rowIndex) + 27)
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 32, 192.5, rowOffsets(rowIndex) + 32)
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 37, 105, rowOffsets(rowIndex) + 37)
            e.Graphics.DrawLine(pen01, 17.5, rowOffsets(rowIndex) + 42, 105, rowOffsets(rowIndex) + 42)

            ' Draw BOX line (version).
            e.Graphics.DrawLine(pen01, 37.5, rowOffsets(rowIndex) + 2, 37.5, rowOffsets(rowIndex) + 47)
            ' Together with the rule at 37.5, these rules give each half a 20-wide label column
            ' followed by a value column: 37.5 to 105 on the left and 125 to 192.5 on the right.
            e.Graphics.DrawLine(pen01, 105, rowOffsets(rowIndex) + 2, 105, rowOffsets(rowIndex) + 47)
            e.Graphics.DrawLine(pen01, 125, rowOffsets(rowIndex) + 2, 125, rowOffsets(rowIndex) + 47)

            ' Draw LABELs.
            e.Graphics.DrawString("ID" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 3, 20, 5) _
                                    , formatCenter)
            ' Each label rectangle starts 1 unit below the top of its cell and is 5 high.
            e.Graphics.DrawString("Name" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 8, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Nickname" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 13, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Zip Code" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 18, 20, 5) _
                                    , formatCenter)
            ' Placed at +25.5 so the label sits midway in the two-row Address cell.
            e.Graphics.DrawString("Address" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 25.5, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Phone 1" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 33, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Phone 2" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 38, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Phone 3" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(17.5, rowOffsets(rowIndex) + 43, 20, 5) _
                                    , formatCenter)

            e.Graphics.DrawString("E-mail 1" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 3, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("E-mail 2" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 8, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Web" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 13, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Item 1" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 18, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Item 2" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 23, 20, 5) _
                                    , formatCenter)
            e.Graphics.DrawString("Item 3" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 28, 20, 5) _
                                    , formatCenter)
            ' Placed at +38, inside the Others cell that runs from +32 to +47.
            e.Graphics.DrawString("Others" _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(105, rowOffsets(rowIndex) + 38, 20, 5) _
                                    , formatCenter)


            ' Draw DATAs.
            strText = _dv(pageFirstIndex).Item("x_psn_id").ToString
            ' Values come from the view row at pageFirstIndex. ToString turns DBNull into '', so
            ' missing fields print blank. Left values start at 39, 1.5 units right of the column
            ' rule, and are 65 wide.
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 3, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_name1").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 8, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_name2").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 13, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_zip").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 18, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_address1").ToString
            ' The two address lines fill the upper and lower halves of the Address cell.
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 23, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_address2").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 28, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_phone1").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 33, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_phone2").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 38, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_phone3").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(39, rowOffsets(rowIndex) + 43, 65, 5) _
                                    , formatNear)

            strText = _dv(pageFirstIndex).Item("psn_mail1").ToString
            ' Right-side values start at 126.5, 1.5 units right of the rule at 125.
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 3, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_mail2").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 8, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_website").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 13, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("x_psn_itm1").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 18, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("x_psn_itm2").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 23, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("x_psn_itm3").ToString
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 28, 65, 5) _
                                    , formatNear)
            strText = _dv(pageFirstIndex).Item("psn_other").ToString
            ' The 14-high rectangle with wrapping lets Others span several lines inside its
            ' 15-high cell.
            e.Graphics.DrawString(strText _
                                    , New Font("Arial", 9) _
                                    , brush _
                                    , New RectangleF(126.5, rowOffsets(rowIndex) + 33, 65, 14) _
                                    , formatLarge)


            ' Moves to the next view row for the next card.
            pageFirstIndex = pageFirstIndex + 1

        Next


        '----------------------------------------------------------
        ' Draw pager.
        '----------------------------------------------------------

        ' Draw line.
        e.Graphics.DrawLine(pen02, 15, 278, 195, 278)

        ' Draw page number.
        Dim currentPageNumber As Integer
        Dim totalPageNumber As Integer

        currentPageNumber = awPrintPreview1.PageNumber
        totalPageNumber = awPrintPreview1.PageCount

        ' For example, page 3 of 7 prints "3 / 7".
        strText = currentPageNumber.ToString & " / " & totalPageNumber.ToString

        ' Drawn at y = 282, below the footer rule at 278.
        e.Graphics.DrawString(strText _
                              , New Font("Arial", 8.5) _
                              , Brushes.Black _
                              , New RectangleF(15, 282, 180, 5) _
                              , formatCenter)


    End Sub

#End Region

    '-------------------------------------------------------------------------------
    '  FormLoad event.
    '-------------------------------------------------------------------------------
    Private Sub FormPrv01_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "Personal Data List"

        ' Restore status from registry.
        Dim formSetting As New Telsano.Utility.AwFormSetting
        ' Position and size are restored before data loads, so the window appears where it was
        ' last closed.
        formSetting.RestoreLocation(Me)
        formSetting.RestoreSize(Me)

        ' Load all data.
        If Not loadData() Then
            ' BeginInvoke queues Close to run after this handler returns instead of closing inside
            ' Load. Exit Sub skips the print support setup, so _printSupport stays unset.
            Me.BeginInvoke(New MethodInvoker(AddressOf Me.Close))
            Exit Sub
        End If

        ' Setup print surppoer.
        _printSupport = New Telsano.Data.AwDbPrintSupport(_dv, _pageRowMax, "")
        ' The preview needs the page count before it can request pages. Refresh then redraws the
        ' current page with the new data.
        awPrintPreview1.PageCount = _printSupport.GetPageCount()
        awPrintPreview1.Refresh()

    End Sub 'FormLoad

    '-------------------------------------------------------------------------------
    '  Form closing event.
    '-------------------------------------------------------------------------------
    Private Sub FormPrv01_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Backup status to registry.
        Dim formSetting As New Telsano.Utility.AwFormSetting
        ' Runs on every close, including the one queued after a failed load.
        formSetting.SaveLocation(Me)
        formSetting.SaveSize(Me)

    End Sub 'FormClosing

    '-------------------------------------------------------------------------------
    '  Event.
    '-------------------------------------------------------------------------------
    Private Sub awPrintPreview1_CurrentPageChanged(ByVal sender As Object, ByVal e As Telsano.PrintPreview.AwGraphicsEventArgs) Handles awPrintPreview1.CurrentPageChanged
        '  Draw document.
        drawDocument(e)

    End Sub

    ''' <summary>
    ''' Actions are chosen by item position, so reordering toolStrip1's items changes which action
    ''' runs.
    ''' </summary>
    Private Sub toolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolStrip1.ItemClicked

        ' Switch button by index.
        Select Case toolStrip1.Items.IndexOf(e.ClickedItem)

            ' Clearing also drops the filter passed to the constructor.
            Case 0  ' Button "Clear Search Condition"

                ' Reset flter.
                _dv.RowFilter = ""

            Case 1  ' Button "Search"

                ' The dialog receives _dbExData rather than _dv. ShowDialog blocks, so the paging
                ' rebuild below runs only after the dialog closes.
                Dim formDlgSearch As New FormDlgSearch(_dbExData)
                formDlgSearch.ShowDialog(Me)
                ' Dispose is needed because a form shown with ShowDialog is hidden, not disposed,
                ' when it closes.
                formDlgSearch.Dispose()

        End Select

        ' Setup print surppoer.
        _printSupport = New Telsano.Data.AwDbPrintSupport(_dv, _pageRowMax, "")
        ' The paging is rebuilt after every click, including items that match no case, so the page
        ' count follows the current filter.
        awPrintPreview1.PageCount = _printSupport.GetPageCount()
        awPrintPreview1.Refresh()

    End Sub
End Class

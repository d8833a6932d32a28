' Splits a DataView's rows into printed pages and records, for each page, its row count, first row
' index and grouping value. It then records how many pages the page's group spans and the page's
' 0-based position in that group. The constructor runs the whole analysis once, and the getters
' read the results by 1-based page number. A page ends at pageRowCountMax rows or where the next
' row's grouping text differs, so no page holds two groups.
Namespace Telsano.Data
	Public Class AwDbPrintSupport

#Region "private member"
		Private _pageCount As Integer = 0
		''' <summary>
		''' Per-page arrays are indexed by page number minus 1. The scan grows the row count, first
		''' row and grouping arrays by one slot per new page, and the two group arrays are sized
		''' after the scan.
		''' </summary>
		Private _pageRowCount() As Integer = New Integer(0) {}
		Private _pageFirstRowIndex() As Integer = New Integer(0) {}
		Private _pageCountInGroup() As Integer = New Integer(0) {}
		Private _pageIndexInGroup() As Integer = New Integer(0) {}
		Private _pageGroupingValue() As Object = New Object(0) {}
#End Region

#Region "public method"
		Public Sub New(ByVal printData As DataView, _
						ByVal pageRowCountMax As Integer, _
						ByVal groupingColName As String)
			analyzeData(printData, pageRowCountMax, groupingColName)
		End Sub

		Public Function GetPageCount() As Integer
			Return _pageCount
		End Function

		''' <summary>
		''' pageNumber is 1-based, so 0 or a number above GetPageCount throws
		''' IndexOutOfRangeException. An empty view leaves GetPageCount at 0.
		''' </summary>
		Public Function GetPageRowCount(ByVal pageNumber As Integer) As Integer
			Return _pageRowCount(pageNumber - 1)
		End Function

		Public Function GetPageFirstRowIndex(ByVal pageNumber As Integer) As Integer
			Return _pageFirstRowIndex(pageNumber - 1)
		End Function

		Public Function GetPageIndexInGroup(ByVal pageNumber As Integer) As Integer
			Return _pageIndexInGroup(pageNumber - 1)
		End Function

		Public Function GetPageCountInGroup(ByVal pageNumber As Integer) As Integer
			Return _pageCountInGroup(pageNumber - 1)
		End Function

		Public Function GetPageGroupingValue(ByVal pageNumber As Integer) As Object
			Return _pageGroupingValue(pageNumber - 1)
		End Function
#End Region

#Region "private method"
		Private Sub analyzeData(ByVal printData As DataView, _
						ByVal pageRowCountMax As Integer, _
						ByVal groupingColName As String)
			Const TRUE_CONST As Boolean = True

			Dim pageIndex As Integer = 0
			Dim pageRowCount As Integer = 1
			' With no grouping column, targetRowValue and currentRowValue both stay empty, so only
			' the row limit breaks pages.
			Dim targetRowValue As String = ""
			Dim group As Integer = 0
			Dim i, groupBeginPage, groupPageCount As Integer
			Dim groupBasePageValue As Object
			Dim currentRowValue As String = ""
			Dim pipeRowIndex As Integer
			Dim pageIndexInGroup As Integer

			If printData.Count = 0 Then
				Return		' Nothing to do.
			End If
			If groupingColName <> "" Then
				targetRowValue = printData(0)(groupingColName).ToString
			End If

			For pipeRowIndex = 0 To printData.Count - 1
				If pageRowCount = 1 Then
					_pageFirstRowIndex(pageIndex) = pipeRowIndex
					If groupingColName <> "" Then
						_pageGroupingValue(pageIndex) _
							= printData(pipeRowIndex)(groupingColName)
					Else
						_pageGroupingValue(pageIndex) = Nothing
					End If
				End If
				_pageRowCount(pageIndex) = pageRowCount

				' Each non-final row looks at the next row to decide whether that row joins this
				' page. Example with max 2 and values A, A, A, B: rows 0-1 fill page 0, row 2
				' starts page 1 because page 0 is full, and row 3 starts page 2 because B differs.
				If pipeRowIndex = printData.Count - 1 Then
					Exit For
				ElseIf pageRowCount < pageRowCountMax Then
					If groupingColName <> "" Then
						currentRowValue _
							= printData(pipeRowIndex + 1)(groupingColName).ToString
					Else
						currentRowValue = ""
					End If

					If targetRowValue = currentRowValue Then
						pageRowCount += 1
					Else
						targetRowValue = currentRowValue
						pageIndex += 1
						pageRowCount = 1
						_pageRowCount = Telsano.Utility.AwArrayConvert.ConvertArrayLength(_pageRowCount, pageIndex + 1)
						_pageFirstRowIndex = Telsano.Utility.AwArrayConvert.ConvertArrayLength(_pageFirstRowIndex, pageIndex + 1)
						_pageGroupingValue = Telsano.Utility.AwArrayConvert.ConvertArrayLength(_pageGroupingValue, pageIndex + 1)
					End If
				Else
					If groupingColName <> "" Then
						currentRowValue _
							= printData(pipeRowIndex + 1)(groupingColName).ToString
					Else
						currentRowValue = ""
					End If

					' A full page always breaks, even inside one group. With pageRowCountMax of 1
					' or less, every row gets its own page.
					targetRowValue = CType(currentRowValue, String)
					pageIndex += 1
					pageRowCount = 1
					_pageRowCount = Telsano.Utility.AwArrayConvert.ConvertArrayLength(_pageRowCount, pageIndex + 1)
					_pageFirstRowIndex = Telsano.Utility.AwArrayConvert.ConvertArrayLength(_pageFirstRowIndex, pageIndex + 1)
					_pageGroupingValue = Telsano.Utility.AwArrayConvert.ConvertArrayLength(_pageGroupingValue, pageIndex + 1)
				End If
			Next

			_pageCount = pageIndex + 1

			groupBeginPage = 0
			groupPageCount = 0
			' Runs of pages with equal grouping values form groups. Here the stored column objects
			' are compared with Equals, whereas the scan compared their text.
			groupBasePageValue = _pageGroupingValue(0)

			ReDim _pageCountInGroup(_pageCount - 1)
			ReDim _pageIndexInGroup(_pageCount - 1)

			If groupingColName = "" Then
				For group = 0 To _pageCount - 1
					_pageCountInGroup(group) = _pageCount
					_pageIndexInGroup(group) = group
				Next
				Exit Sub
			End If

			For pageIndex = 0 To _pageCount - 1
				' The last page closes the open run, either joining it or forming a group of one.
				' In the example, pages 0 and 1 get count 2 and indices 0 and 1, and page 2 gets
				' count 1 and index 0.
				If pageIndex = _pageCount - 1 Then
					If groupBasePageValue.Equals(_pageGroupingValue(pageIndex)) = TRUE_CONST Then
						groupPageCount += 1
						pageIndexInGroup = 0
						For i = groupBeginPage To pageIndex
							_pageCountInGroup(i) = groupPageCount
							_pageIndexInGroup(i) = pageIndexInGroup
							pageIndexInGroup += 1
						Next
					Else
						pageIndexInGroup = 0
						For i = groupBeginPage To pageIndex - 1
							_pageCountInGroup(i) = groupPageCount
							_pageIndexInGroup(i) = pageIndexInGroup
							pageIndexInGroup += 1
						Next
						_pageCountInGroup(pageIndex) = 1
						_pageIndexInGroup(pageIndex) = 0
					End If
				Else
					If groupBasePageValue.Equals(_pageGroupingValue(pageIndex)) = TRUE_CONST Then
						groupPageCount += 1
					Else
						pageIndexInGroup = 0
						For i = groupBeginPage To pageIndex - 1
							_pageCountInGroup(i) = groupPageCount
							_pageIndexInGroup(i) = pageIndexInGroup
							pageIndexInGroup += 1
						Next

						groupPageCount = 1
						groupBeginPage = pageIndex
						groupBasePageValue = _pageGroupingValue(pageIndex)
					End If
				End If
			Next
		End Sub
#End Region
	End Class
End Namespace

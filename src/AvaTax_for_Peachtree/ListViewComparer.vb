' Orders ListView rows by the text of one column: Compare reads that sub-item from both rows,
' rewrites any date text as yyyyMMdd, and compares the strings in the direction fixed at
' construction.
Option Strict On
Option Explicit On
Option Infer Off

Namespace AvaTax_for_Peachtree
Friend Class ListViewComparer
	Implements System.Collections.IComparer

	Private m_ColumnNumber As Integer
	Private m_SortOrder As System.Windows.Forms.SortOrder

	Public Sub New(ByVal column_number As Integer, ByVal sort_order As System.Windows.Forms.SortOrder)
		m_ColumnNumber = column_number
		m_SortOrder = sort_order
	End Sub

	' Compare the items in the appropriate column
	' for objects x and y.
	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
		Dim item_x As System.Windows.Forms.ListViewItem = CType(x, System.Windows.Forms.ListViewItem)
		Dim item_y As System.Windows.Forms.ListViewItem = CType(y, System.Windows.Forms.ListViewItem)

		' Get the sub-item values.
		Dim string_x As String
		' A row with too few sub-items sorts as an empty string, ahead of any text when ascending.
		If item_x.SubItems.Count <= m_ColumnNumber Then
			string_x = ""
		Else
			' Date text becomes yyyyMMdd so that text order matches date order, e.g. 12/1/2019 and
			' 1/5/2020 give 20191201 and 20200105.
			string_x = item_x.SubItems(m_ColumnNumber).Text

			' Get the dates
			If IsDate(string_x) Then string_x = Format(CDate(string_x), "yyyyMMdd")

		End If

		Dim string_y As String
		If item_y.SubItems.Count <= m_ColumnNumber Then
			string_y = ""
		Else
			string_y = item_y.SubItems(m_ColumnNumber).Text

			' Get the dates
			If IsDate(string_y) Then string_y = Format(CDate(string_y), "yyyyMMdd")

		End If

		' Compare them.
		If m_SortOrder = System.Windows.Forms.SortOrder.Ascending Then
			Return String.Compare(string_x, string_y)
		Else
			' Any order but Ascending, None included, sorts descending.
			Return String.Compare(string_y, string_x)
		End If
	End Function
End Class
End Namespace

Namespace AvaTax_for_Sage50
''' <summary>
''' A month calendar that opens where FormLocation puts it. Picking a date sets SelectedDate (the
''' date only) and closes; closing any other way leaves SelectedDate as it was.
''' </summary>
Public Class frmDate

    Private m_SelectedDate As Date = Today

    Public Property SelectedDate() As Date
        Get
            Return m_SelectedDate
        End Get
        Set(ByVal value As Date)
            m_SelectedDate = value.Date
        End Set
    End Property

    ''' <summary>
    ''' Opens the form with its top left corner at this screen point.
    ''' </summary>
    Public Sub FormLocation(ByVal X As Integer, ByVal Y As Integer)
        Me.StartPosition = FormStartPosition.Manual
        Me.Location = New Point(X, Y)
    End Sub

    Private Sub frmDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_SelectedDate >= calDate.MinDate AndAlso m_SelectedDate <= calDate.MaxDate Then
            calDate.SetDate(m_SelectedDate)
        End If
    End Sub

    Private Sub calDate_DateSelected(ByVal sender As Object, ByVal e As DateRangeEventArgs) Handles calDate.DateSelected
        SelectedDate = e.Start
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub buttonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace

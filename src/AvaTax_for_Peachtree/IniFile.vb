Option Explicit On

Namespace AvaTax_for_Peachtree
''' <summary>
''' Reads an INI file: [Section] lines, then Key=Value lines. Names match without regard to case.
''' </summary>
Public Class IniFile
    Private ReadOnly mPath As String

    Public Sub New(ByVal Path As String)
        mPath = Path
    End Sub

    ''' <summary>
    ''' The value of Key in Section, or DefaultValue when the file, the section or the key is missing.
    ''' </summary>
    Public Function GetString(ByVal Section As String, ByVal Key As String, ByVal DefaultValue As String) As String
        If Not IO.File.Exists(mPath) Then Return DefaultValue
        Dim InSection As Boolean = False
        For Each RawLine As String In IO.File.ReadAllLines(mPath)
            Dim Line As String = RawLine.Trim
            If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                InSection = String.Equals(Line.Substring(1, Line.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
            ElseIf InSection AndAlso Line.Contains("=") Then
                Dim Equals As Integer = Line.IndexOf("="c)
                If String.Equals(Line.Substring(0, Equals).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                    Return Line.Substring(Equals + 1).Trim
                End If
            End If
        Next
        Return DefaultValue
    End Function
End Class
End Namespace

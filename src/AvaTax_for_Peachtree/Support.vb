Option Strict On
Option Explicit On
Option Infer Off


Namespace AvaTax_for_Peachtree
Module Support

    ''' <summary>
    ''' Reads the first line of VERSION.TXT in Path and returns an edition name and version. Any
    ''' read failure gives "&lt;unknown&gt;" and 0.
    ''' </summary>
    Public Sub VersionInfo(ByVal Path As String, ByRef Flavor As String, ByRef Version As Double)

        Dim strFlavor As String = ""
        ' Upper-casing makes the file name check case-insensitive. Path may already name the file
        ' itself.
        Dim strPath As String = Path
        Dim dblVersion As Double
        Dim intBeta As Integer

        If Not strPath.ToUpper.EndsWith("VERSION.TXT") Then strPath = strPath & "\VERSION.TXT"

        Try
            Dim strmFile As New IO.StreamReader(strPath)
            strFlavor = strmFile.ReadLine
            strmFile.Close()
        Catch ex As Exception
            'We should BLOODY well have found the version info at this point
            Flavor = "<unknown>"
            Version = 0
            Exit Sub
        End Try

        If strFlavor Is Nothing Then
            Flavor = "<unknown>"
            Version = 0
            Exit Sub
        End If

        'Hack for V17.0
        If strFlavor.StartsWith("F") Then strFlavor = strFlavor.Substring(1)

        'For PTW 12, the version line format is '110' = release.rev.beta
        ' eg, '110' = 11.0.Beta
        ' or, '120' = 12.0
        dblVersion = Val(strFlavor)
        ' Worked numbers: 8.0 gives 4, and 8.8 gives 5.2.
        If dblVersion < 8.6 Then
            'x.0 for most, but there was a release in the middle
            Version = dblVersion - 4
            Flavor = "Accounting"
            Exit Sub
        ElseIf dblVersion < 9 Then
            'The '9.0 was only for unlimited edition
            Version = dblVersion - 3.6
            Flavor = "Accounting"
            Exit Sub
        End If

        'If we got here, then we have 13.0 or above ( data folder = PTWxxx )
        Version = Val(strFlavor.Substring(0, 2)) - 3
        If Version >= 10 Then Version = Version + 1993

        'Grab the version stuff (which in 10-12 is different than in 13-17)
        intBeta = CType(Val(strFlavor.Substring(3)), Integer)
        ' Only versions left below 10 can match, since 10 and up were already moved past 2002.
        If Version < 15 And (intBeta = 11 Or intBeta = 12) Then intBeta -= 10
        ' A code above 200 means 2014.2. The remainder is the edition code, e.g. 203 gives Premium
        ' 2014.2.
        If Version >= 2014 And intBeta > 200 Then
            Version = 2014.2
            intBeta -= 200
        End If
        Select Case intBeta 'F142
        Case 0
            Flavor = "First Accounting"
        Case 1, 61
            Flavor = "Accounting"
        Case 2, 62
            Flavor = "Complete"
        Case 3
            Flavor = "Premium"
        Case 4
            Flavor = "Manufacturing"
        Case 5
            Flavor = "Distribution"
        Case 6
            Flavor = "Non Profit"
        Case 10 'Form F102
            Flavor = "Construction"
        Case 11
            Flavor = "Quantum"
        Case 54
            Flavor = "Manufacturing"
            ' Codes 54 and 55 replace the computed version with 11.5.
            Version = 11.5
        Case 55
            Flavor = "Distribution"
            Version = 11.5
        Case Else
            Flavor = "Unknown: " & intBeta
        End Select

        'Now, that we've calculated the version - add a pretty
        '  flavoring to it
        If Version < 1000 Then
            Flavor = Flavor & " (V" & CStr(Version) & ")"
        Else
            Flavor = Flavor & " " & CStr(Version)
        End If

    End Sub

    ''' <summary>
    ''' Expands a short path to its long form using a 256-character buffer. Returns "" when the call
    ''' returns 0.
    ''' </summary>
    Friend Function GetLongPath(ByVal ShortPath As String) As String

        Dim s As New System.Text.StringBuilder(256)
        Dim iLen As Integer = s.Capacity

        If NativeMethods.GetLongPathName(ShortPath, s, iLen) <> 0 Then
            GetLongPath = s.ToString
        Else
            GetLongPath = ""
        End If
    End Function

End Module
End Namespace

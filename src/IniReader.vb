Namespace BRALELIX_INI.Files
    ''' <summary>
    ''' Reads values of an INI file: ReadString gives a key of the [Section] set in Section.
    ''' Section and key names are compared without case.
    ''' </summary>
    Public Class IniReader
        Private ReadOnly FileName As String
        Public Property Section As String = ""

        Public Sub New(ByVal FileName As String)
            Me.FileName = FileName
        End Sub

        ''' <summary>
        ''' Returns "" when the section or the key is missing.
        ''' </summary>
        Public Function ReadString(ByVal Key As String) As String
            Dim InSection As Boolean = False
            For Each Line As String In IO.File.ReadAllLines(FileName)
                Line = Line.Trim
                If Line.StartsWith("[") And Line.EndsWith("]") Then
                    InSection = String.Equals(Line.Substring(1, Line.Length - 2).Trim, Section, StringComparison.OrdinalIgnoreCase)
                ElseIf InSection And Line.Contains("=") Then
                    Dim Pos As Integer = Line.IndexOf("=")
                    If String.Equals(Line.Substring(0, Pos).Trim, Key, StringComparison.OrdinalIgnoreCase) Then
                        Return Line.Substring(Pos + 1).Trim
                    End If
                End If
            Next
            Return ""
        End Function
    End Class
End Namespace

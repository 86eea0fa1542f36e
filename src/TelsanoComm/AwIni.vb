Imports System.Collections.Generic
Imports System.IO

Namespace Global.Telsano.Setting

    ''' <summary>
    ''' Settings file in plain ini text: "[Section]" lines, each followed by its "key=value" lines.
    ''' Section and key names match case-insensitively.
    ''' </summary>
    Public Class AwIni

        Private _path As String

        ''' <summary>
        ''' The program's own settings file, named after its executable with .ini, beside it.
        ''' </summary>
        Public Sub New()
            Me.New(Path.ChangeExtension(Application.ExecutablePath, ".ini"))
        End Sub

        ''' <summary>
        ''' The settings file at the given path.
        ''' </summary>
        Public Sub New(ByVal path As String)
            _path = path
        End Sub

        ''' <summary>
        ''' Returns the value, or defaultValue when the file, the section or the key is missing.
        ''' </summary>
        Public Function GetValue(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
            Dim lines As List(Of String) = readLines()
            Dim index As Integer = findLine(lines, section, key)
            If index < 0 OrElse isSection(lines(index)) Then
                Return defaultValue
            End If
            Return lines(index).Substring(lines(index).IndexOf("="c) + 1).Trim()
        End Function

        ''' <summary>
        ''' Writes the value, adding the section or the key when missing; the other lines stay.
        ''' </summary>
        Public Sub WriteValue(ByVal section As String, ByVal key As String, ByVal value As String)
            Dim lines As List(Of String) = readLines()
            Dim index As Integer = findLine(lines, section, key)
            If index < 0 Then
                lines.Add("[" & section & "]")
                lines.Add(key & "=" & value)
            ElseIf isSection(lines(index)) Then
                ' A new key goes after the last line of its section.
                Do While index + 1 < lines.Count AndAlso Not isSection(lines(index + 1))
                    index += 1
                Loop
                lines.Insert(index + 1, key & "=" & value)
            Else
                lines(index) = key & "=" & value
            End If
            File.WriteAllLines(_path, lines.ToArray())
        End Sub

        Private Function readLines() As List(Of String)
            If Not File.Exists(_path) Then
                Return New List(Of String)()
            End If
            Return New List(Of String)(File.ReadAllLines(_path))
        End Function

        ''' <summary>
        ''' Index of the key's line in the section; else of the section's header; else -1.
        ''' </summary>
        Private Function findLine(ByVal lines As List(Of String), ByVal section As String, ByVal key As String) As Integer
            Dim header As Integer = -1
            Dim inSection As Boolean = False
            Dim index As Integer
            For index = 0 To lines.Count - 1
                Dim line As String = lines(index).Trim()
                If isSection(line) Then
                    inSection = String.Equals(line.Substring(1, line.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase)
                    If inSection AndAlso header < 0 Then
                        header = index
                    End If
                ElseIf inSection AndAlso 0 < line.IndexOf("="c) Then
                    If String.Equals(line.Substring(0, line.IndexOf("="c)).Trim(), key, StringComparison.OrdinalIgnoreCase) Then
                        Return index
                    End If
                End If
            Next
            Return header
        End Function

        Private Shared Function isSection(ByVal line As String) As Boolean
            line = line.Trim()
            Return line.StartsWith("[") AndAlso line.EndsWith("]")
        End Function

    End Class

End Namespace

' Stands in for the outside Utilities library, which can't be had: options kept as key=value lines
' in a plain file.
Imports System.IO

Namespace Utilities.Repository
    Public Module Options

        ''' <summary>
        ''' The file that holds the options, one key=value a line.
        ''' </summary>
        Public Property OptionsFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "options.txt")

        ''' <summary>
        ''' The stored value converted to T; the type's default when the key is not there.
        ''' </summary>
        Public Function GetValueFromOptions(Of T)(ByVal key As String) As T
            Dim value As String = GetValueFromOptions(key)
            If String.IsNullOrEmpty(value) Then Return Nothing
            Return CType(Convert.ChangeType(value, GetType(T)), T)
        End Function

        ''' <summary>
        ''' The stored value; Nothing when the key is not there.
        ''' </summary>
        Public Function GetValueFromOptions(ByVal key As String) As String
            Dim values = ReadAll()
            If values.ContainsKey(key) Then Return values(key)
            Return Nothing
        End Function

        Public Sub ChangeOptionsValue(ByVal value As Object, ByVal key As String)
            Dim values = ReadAll()
            values(key) = Convert.ToString(value)
            File.WriteAllLines(OptionsFile, values.Select(Function(kv) kv.Key & "=" & kv.Value))
        End Sub

        Private Function ReadAll() As Dictionary(Of String, String)
            Dim values As New Dictionary(Of String, String)
            If File.Exists(OptionsFile) Then
                For Each line In File.ReadAllLines(OptionsFile)
                    Dim split = line.IndexOf("="c)
                    If split > 0 Then values(line.Substring(0, split)) = line.Substring(split + 1)
                Next
            End If
            Return values
        End Function
    End Module
End Namespace

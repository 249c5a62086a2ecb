' Stand-in for WMI (System.Management), compiled in only where the build is not on Windows: WMI is a
' Windows service, and Mono's System.Management throws NotImplementedException. A query is answered
' from a tab-separated text file in the working folder named after the class after FROM (such as
' Win32_PnPEntity.txt): its first line names the properties, each further line is one object.
Namespace Global.System.Management

    Public Class ManagementObjectSearcher

        Private ClassName As String

        Public Sub New(ByVal scope As String, ByVal query As String)
            ClassName = Split(query, " FROM ", , CompareMethod.Text)(1).Trim()
        End Sub

        ''' <summary>
        ''' Throws, as WMI does when it can't answer, where the class has no file.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim Lines() As String = IO.File.ReadAllLines(ClassName & ".txt")
            Dim Objects As New List(Of ManagementObject)
            For I As Integer = 1 To Lines.Length - 1
                Objects.Add(New ManagementObject(Split(Lines(0), vbTab), Split(Lines(I), vbTab)))
            Next
            Return Objects
        End Function
    End Class

    Public Class ManagementObject

        Private Values As New Dictionary(Of String, String)

        Friend Sub New(ByVal Names() As String, ByVal Fields() As String)
            For I As Integer = 0 To Math.Min(Names.Length, Fields.Length) - 1
                Values(Names(I)) = Fields(I)
            Next
        End Sub

        Public Function GetPropertyValue(ByVal Name As String) As Object
            Dim Value As String = Nothing
            Values.TryGetValue(Name, Value)
            Return Value
        End Function
    End Class
End Namespace

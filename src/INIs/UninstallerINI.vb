Namespace INIs
    ' The ini holds one key=value setting a line; a line with no = holds the value of the empty key.
    Public Class UninstallerINI
        Private ReadOnly Settings As New Dictionary(Of String, String)
        Public ReadOnly Property INIFileFullPath() As String

        Public Sub New(Path As String)
            INIFileFullPath = Path
            If Not IO.File.Exists(Path) Then Return
            For Each Line As String In IO.File.ReadAllLines(Path).Where(Function(L) L.Trim() <> "")
                Dim EqualsAt As Integer = Line.IndexOf("="c)
                Settings(If(EqualsAt < 0, "", Line.Substring(0, EqualsAt).Trim())) = Line.Substring(EqualsAt + 1).Trim()
            Next
        End Sub

        Default Public ReadOnly Property Item(Key As String) As String
            Get
                Return If(Settings.ContainsKey(Key), Settings(Key), "")
            End Get
        End Property
    End Class
End Namespace

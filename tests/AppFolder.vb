''' <summary>
''' The program reads and writes settings.xml, src.dat and repository.xml in
''' Application.StartupPath, which under the test host is the host's folder, not this assembly's.
''' Each test starts with the files that ship beside EvneLor.exe and ends by removing them.
''' </summary>
Public MustInherit Class AppFolder
    Implements IDisposable

    Protected Shared ReadOnly Shipped As String = Path.GetDirectoryName(GetType(AppFolder).Assembly.Location)
    Private Shared ReadOnly Files() As String = {"settings.xml", "src.dat", "repository.xml"}

    Protected Sub New()
        For Each Name As String In Files
            If File.Exists(Path.Combine(Shipped, Name)) Then
                File.Copy(Path.Combine(Shipped, Name), AppFile(Name), True)
            Else
                File.Delete(AppFile(Name))
            End If
        Next
    End Sub

    Protected Shared Function AppFile(ByVal Name As String) As String
        Return Path.Combine(Application.StartupPath, Name)
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        If g_Rows IsNot Nothing Then g_Rows.Dispose()
        For Each Name As String In Files
            File.Delete(AppFile(Name))
        Next
    End Sub
End Class

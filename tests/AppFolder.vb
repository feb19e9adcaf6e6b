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

''' <summary>
''' frmMain loaded as the start loads it, with its bar's first download ended (a bar's source may
''' change only then), and closed down as Exit does: the rows, then the form.
''' </summary>
Public MustInherit Class MainFixture
    Inherits AppFolder

    Protected ReadOnly Main As New frmMain

    Protected Sub New()
        Main.Show()
        Do Until g_Rows(1).Bars(1).Idle
            Application.DoEvents()
        Loop
    End Sub

    Public Overrides Sub Dispose()
        g_Rows.Dispose()
        Main.Dispose()
        MyBase.Dispose()
    End Sub
End Class

''' <summary>
''' The start, as My.Application runs it with frmMain as the main form.
''' </summary>
Public Class StartTests
    Inherits AppFolder

    <Fact>
    Public Sub LoadReadsSettingsBuildsRowsAndDocksToTop()
        Dim Form As New frmMain

        ' Showing the form raises its Load, which is why the rows and menu state are only checked
        ' after this call.
        Form.Show()
        Try
            ' g_Rows and Bars are indexed from 1, so the single row and bar sit at index 1.
            Assert.Equal(1, g_Rows.Count)
            Assert.Equal("News", g_Rows(1).Title)
            Assert.Equal(1, g_Rows(1).Bars.Count)
            With g_Rows(1).Bars(1)
                Assert.Equal(CBar.TYPE_HEADLINES, .Type)
                Assert.Equal("http://www.news.example/top.xml", .URL)
                Assert.True(.Ad)
            End With
            Assert.True(Form.mnuAlignTop.Checked)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Top, Form.Top)
            Assert.Equal(Screen.PrimaryScreen.Bounds.Width, Form.Width)
        Finally
            ' Finally disposes g_Rows as well as the form, even when an assert fails.
            g_Rows.Dispose()
            Form.Dispose()
        End Try
    End Sub
End Class

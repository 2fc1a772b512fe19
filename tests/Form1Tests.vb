Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports DATI_SQL
Imports Xunit

' Opens the window: run under Xvfb (xvfb-run -a).
Public Class Form1Tests

    Shared Sub New()
        ' The stand-in SQL Server Browser answers on loopback for two instances: one build in the
        ' catalogue, one not.
        Dim browser As New Thread(Sub() SqlBrowser.Program.Main({"PC1\SQLEXPRESS=10.50.1600.1", "PC2=1.2.3.4"})) With {.IsBackground = True}
        browser.Start()
        Thread.Sleep(500)
    End Sub

    <Fact>
    Public Sub Load_And_RicercaDati_ListEveryInstanceWithReleaseName()
        Dim expected = String.Join(vbCrLf, {
            "ServerName = PC1", "InstanceName = SQLEXPRESS", "IsClustered = No",
            "Version = Nome.SQL Server 2008 R2 RTM ", "Version = Code.10.50.1600.1", New String("="c, 28),
            "ServerName = PC2", "InstanceName = MSSQLSERVER", "IsClustered = No",
            "Version = Nome.1.2.3.4 ", "Version = Code.1.2.3.4", New String("="c, 28), ""})
        Using form As New Form1
            form.Show()
            Assert.Equal(expected, form.txt_log.Text)
            ' Overwriting the log before clicking shows that the search replaces the text rather
            ' than appending to it.
            form.txt_log.Text = "vecchio"
            form.bnt_Esequi.PerformClick()
            Assert.Equal(expected, form.txt_log.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Salva_WritesTheLinesToTheChosenFile_AndCancelWritesNone()
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".log")
        Using form As New Form1
            form.Show()
            form.txt_log.Text = "uno" & vbCrLf & "due" & vbCrLf & "tre"
            Salva(form, Nothing)
            Assert.False(File.Exists(form.sfd.FileName))
            Salva(form, path)
            Assert.Equal({"uno", "due", "tre"}, File.ReadAllLines(path))
        End Using
        File.Delete(path)
    End Sub

    ' Clicks "Salva"; once the save dialog is open, enters the file name and confirms, or cancels
    ' where there is none.
    Private Shared Sub Salva(form As Form1, fileName As String)
        ' The button click blocks inside the modal dialog's message loop, which still raises this
        ' timer's tick; stopping the timer first makes it act only once, on the newest open form.
        Using timer As New Windows.Forms.Timer With {.Interval = 1000}
            AddHandler timer.Tick, Sub()
                                       timer.Stop()
                                       Dim dialog = Application.OpenForms(Application.OpenForms.Count - 1)
                                       If fileName Is Nothing Then
                                           dialog.CancelButton.PerformClick()
                                       Else
                                           dialog.ActiveControl.Text = fileName
                                           dialog.AcceptButton.PerformClick()
                                       End If
                                   End Sub
            timer.Start()
            form.btnSalva.PerformClick()
        End Using
    End Sub

End Class

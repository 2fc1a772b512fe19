Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Xml

Public Class Form1
    Dim clsVer As New clsVersioniSQL
    ''' <summary>
    ''' Ends with a backslash so a file name can be appended directly.
    ''' </summary>
    Dim perc As String = Application.StartupPath + "\"
    Dim reader As New XmlTextReader(perc + "VersioneSQL.xml")
    Dim ds As New DataSet()

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bnt_Esequi.Click
        Main()
    End Sub

    Private Sub Main()
        ' GetDataSources searches the network and blocks the UI thread until it returns.
        Dim instance As SqlDataSourceEnumerator = SqlDataSourceEnumerator.Instance
        Dim table As DataTable = instance.GetDataSources

        ' Vedere il comportamento del metodo associato
        '----------------------------------------------
        DisplayData(table)
    End Sub

    Private Sub DisplayData(ByVal table As DataTable)
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Try

            ' Cleared first so each run replaces the previous listing rather than appending to it.
            txt_log.Text = ""
            Application.DoEvents()
            For Each row As DataRow In table.Rows
                For Each col As DataColumn In table.Columns
                    If col.ColumnName = "Version" Then
                        ' Version is written twice: first the text returned by
                        ' clsVer.CercaDescrVersione for the raw value, labelled Nome, then the raw
                        ' value itself, labelled Code.
                        txt_log.Text &= String.Format("{0} = Nome.{1} ", col.ColumnName, clsVer.CercaDescrVersione(row(col).ToString))
                        txt_log.Text &= vbCrLf
                        txt_log.Text &= String.Format("{0} = Code.{1}", col.ColumnName, row(col))
                        txt_log.Text &= vbCrLf
                    Else
                        txt_log.Text &= String.Format("{0} = {1}", col.ColumnName, row(col))
                        txt_log.Text &= vbCrLf
                    End If
                Next
                txt_log.Text &= "============================"
                txt_log.Text &= vbCrLf
            Next
        Catch ex As Exception
            ' Any error stops the listing partway, leaving the rows written so far.
            MsgBox(ex.Message)
        Finally
            ' Runs on success or failure, so the wait cursor is always cleared.
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        End Try
    End Sub

    Private Sub btnSalva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalva.Click
        ' FreeFile supplies an unused file number that FileOpen and PrintLine share.
        Dim fn% = FreeFile()
        ' Slashes are not allowed in Windows file names, so they become underscores.
        sfd.FileName = Now.ToShortDateString.Replace("/", "_")
        sfd.DefaultExt = ".log"
        sfd.Filter = "Text documents (.log)|*.log"
        sfd.RestoreDirectory = True
        If (sfd.ShowDialog() = Windows.Forms.DialogResult.OK) AndAlso (sfd.FileName <> "") Then
            ' Output mode overwrites any existing file of that name.
            FileOpen(fn, sfd.FileName, OpenMode.Output, OpenAccess.Write)
            Dim line As String
            For Each line In txt_log.Lines
                PrintLine(fn, line)
            Next
            FileClose()
        End If
    End Sub
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Main()
    End Sub

    End Class

''' <summary>
''' Builds an in-memory lookup table that maps database server build numbers to release names, then
''' resolves a build string to its name. The constructor fills the public table once per instance,
''' and CercaDescrVersione scans it in insertion order. It tries the build exactly as given and also
''' as a padded three-part form, and returns the first matching name. When nothing matches, it
''' returns the input unchanged, so callers always get a printable string.
''' </summary>
Public Class clsVersioniSQL

    ''' <summary>
    ''' Filled entirely by the constructor and exposed publicly. Because each instance builds its
    ''' own copy, callers that read or change it affect only that instance's lookups.
    ''' </summary>
    Public dt_versioni As DataTable


    Sub New()

        ' A fresh table per construction, so every lookup sees the full row set defined below and
        ' nothing from another instance.
        dt_versioni = New DataTable

        ' Columns added by name alone are String-typed. Rows.Add fills them by position, so every
        ' row below must list the build key, then the release text, then the date text, in that
        ' order.
        dt_versioni.Columns.Add("NumVersione")
        dt_versioni.Columns.Add("Versione_Prodotto")

        ' Holds text exactly as written, in several formats or empty. Nothing in this class reads
        ' or parses it, and the lookup only uses the first two columns.
        dt_versioni.Columns.Add("Data")

        ' These keys have four parts, so a reported build such as "10.50.2789.0" matches directly
        ' through the exact comparison, without the padded form.
        dt_versioni.Rows.Add("10.50.2789.0", "SQL Server 2008 R2 SP1 CU3 ", "17 Oct 2011")
        dt_versioni.Rows.Add("10.50.2772.0", "SQL Server 2008 R2 SP1 CU2 ", "16 Aug 2011")
        dt_versioni.Rows.Add("10.50.2769.0", "SQL Server 2008 R2 SP1 CU1 ", "16 Sep 2011")

        dt_versioni.Rows.Add("10.50.2500.0", "SQL Server 2008 R2 SP1 ", "11 Jul 2011")

        dt_versioni.Rows.Add("10.50.1807.0", "SQL Server 2008 R2 CU10 ", "19 Oct 2011")
        dt_versioni.Rows.Add("10.50.1804.0", "SQL Server 2008 R2 CU9 ", "23 Aug 2011")
        dt_versioni.Rows.Add("10.50.1797.0", "SQL Server 2008 R2 CU8 ", "16 Sep 2011")
        dt_versioni.Rows.Add("10.50.1777.0", "SQL Server 2008 R2 CU7 ", "16 Jun 2011")
        dt_versioni.Rows.Add("10.50.1765.0", "SQL Server 2008 R2 CU6 ", "21-feb-11")
        dt_versioni.Rows.Add("10.50.1753.0", "SQL Server 2008 R2 CU5 ", "20 Dec 2010")
        dt_versioni.Rows.Add("10.50.1746.0", "SQL Server 2008 R2 CU4 ", "18 Oct 2010")

        dt_versioni.Rows.Add("10.50.1734.0", "SQL Server 2008 R2 CU3 ", "17 Aug 2010")
        dt_versioni.Rows.Add("10.50.1720.0", "SQL Server 2008 R2 CU2 ", "25 Jun 2010")
        dt_versioni.Rows.Add("10.50.1702.0", "SQL Server 2008 R2 CU1 ", "18 May 2010")
        dt_versioni.Rows.Add("10.50.1600.1", "SQL Server 2008 R2 RTM ", "12-apr-10")


        ' Three-part keys with a two-digit minor. A reported "10.0.5768.0" reaches this row only
        ' through the padded form "10.00.5768" built in the lookup.
        dt_versioni.Rows.Add("10.00.5768", "SQL Server 2008 SP3 CU2 ", "22-nov-11")
        dt_versioni.Rows.Add("10.00.5766", "SQL Server 2008 SP3 CU1 ", "18 Oct 2011")
        dt_versioni.Rows.Add("10.00.5500", "SQL Server 2008 SP3 ", "6 Oct 2011")

        dt_versioni.Rows.Add("10.00.4323", "SQL Server 2008 SP2 CU7 ", "21-nov-11")
        dt_versioni.Rows.Add("10.00.4321", "SQL Server 2008 SP2 CU6 ", "20 Sep 2011")
        dt_versioni.Rows.Add("10.00.4316", "SQL Server 2008 SP2 CU5 ", "18 Jul 2011")
        dt_versioni.Rows.Add("10.00.4285", "SQL Server 2008 SP2 CU4 ", "16 May 2011")
        dt_versioni.Rows.Add("10.00.4279", "SQL Server 2008 SP2 CU3 ", "21-mar-11")
        dt_versioni.Rows.Add("10.00.4272", "SQL Server 2008 SP2 CU2 ", "17 Jan 2011")
        dt_versioni.Rows.Add("10.00.4266", "SQL Server 2008 SP2 CU1 ", "15-nov-10")
        dt_versioni.Rows.Add("10.00.4000", "SQL Server 2008 SP2 ", "29 Sep 2010")


        dt_versioni.Rows.Add("10.00.2850", "SQL Server 2008 SP1 CU16 ", "19 Sep 2011")

        dt_versioni.Rows.Add("10.00.2847", "SQL Server 2008 SP1 CU15 ", "18 Jul 2011")
        dt_versioni.Rows.Add("10.00.2816", "SQL Server 2008 SP1 CU13 ", "22-mar-11")

        dt_versioni.Rows.Add("10.00.2812", "SQL Server 2008 SP1 CU14 ", "16 May 2011")
        dt_versioni.Rows.Add("10.00.2808", "SQL Server 2008 SP1 CU12 ", "17 Jan 2011")
        dt_versioni.Rows.Add("10.00.2804", "SQL Server 2008 SP1 CU11 ", "15-nov-10")

        dt_versioni.Rows.Add("10.00.2799", "SQL Server 2008 SP1 CU10 ", "21 Sep 2010")
        dt_versioni.Rows.Add("10.00.2789", "SQL Server 2008 SP1 CU9 ", "19 Jul 2010")
        dt_versioni.Rows.Add("10.00.2775", "SQL Server 2008 SP1 CU8 ", "17 May 2010")
        dt_versioni.Rows.Add("10.00.2766", "SQL Server 2008 SP1 CU7 ", "15-mar-10")
        dt_versioni.Rows.Add("10.00.2757", "SQL Server 2008 SP1 CU6 ", "18 Jan 2010")

        dt_versioni.Rows.Add("10.00.2746", "SQL Server 2008 SP1 CU5 ", "24-nov-09")
        dt_versioni.Rows.Add("10.00.2734", "SQL Server 2008 SP1 CU4 ", "22 Sep 2009")
        dt_versioni.Rows.Add("10.00.2723", "SQL Server 2008 SP1 CU3 ", "21 Jul 2009")
        dt_versioni.Rows.Add("10.00.2714", "SQL Server 2008 SP1 CU2 ", "18 May 2009")
        dt_versioni.Rows.Add("10.00.2710", "SQL Server 2008 SP1 CU1 ", "16-apr-09")
        dt_versioni.Rows.Add("10.00.2531", "SQL Server 2008 SP1 ", "07-apr-09")
        dt_versioni.Rows.Add("10.00.1835", "SQL Server 2008 RTM CU10 ", "15-mar-10")
        dt_versioni.Rows.Add("10.00.1828", "SQL Server 2008 RTM CU9 ", "18 Jan 2009")
        dt_versioni.Rows.Add("10.00.1823", "SQL Server 2008 RTM CU8 ", "16-nov-09")
        dt_versioni.Rows.Add("10.00.1818", "SQL Server 2008 RTM CU7 ", "21 Sep 2009")
        dt_versioni.Rows.Add("10.00.1812", "SQL Server 2008 RTM CU6 ", "21 Jul 2009")
        dt_versioni.Rows.Add("10.00.1806", "SQL Server 2008 RTM CU5 ", "18 May 2009")
        dt_versioni.Rows.Add("10.00.1798", "SQL Server 2008 RTM CU4 ", "17-mar-09")
        dt_versioni.Rows.Add("10.00.1787", "SQL Server 2008 RTM CU3 ", "19 Jan 2009")
        dt_versioni.Rows.Add("10.00.1779", "SQL Server 2008 RTM CU2 ", "17-nov-08")
        dt_versioni.Rows.Add("10.00.1763", "SQL Server 2008 RTM CU1 ", "22 Sep 2008")
        dt_versioni.Rows.Add("10.00.1600", "SQL Server 2008 RTM ", "6 Aug 2008")

        ' The release text keeps a trailing space, which the lookup removes with Trim before
        ' returning it.
        dt_versioni.Rows.Add("9.00.5266", "SQL Server 2005 SP4 CU3 ", "21-mar-11")
        dt_versioni.Rows.Add("9.00.5259", "SQL Server 2005 SP4 CU2 ", "22-feb-11")

        dt_versioni.Rows.Add("9.00.5254", "SQL Server 2005 SP4 CU1 ", "20 Dec 2010")
        dt_versioni.Rows.Add("9.00.5000", "SQL Server 2005 SP4 ", "17 Dec 2010")

        dt_versioni.Rows.Add("9.00.4325", "SQL Server 2005 SP3 CU15 ", "21-mar-11")
        dt_versioni.Rows.Add("9.00.4317", "SQL Server 2005 SP3 CU14 ", "21-feb-11")
        dt_versioni.Rows.Add("9.00.4315", "SQL Server 2005 SP3 CU13 ", "20 Dec 2010")
        dt_versioni.Rows.Add("9.00.4311", "SQL Server 2005 SP3 CU12 ", "18 Oct 2010")
        dt_versioni.Rows.Add("9.00.4309", "SQL Server 2005 SP3 CU11 ", "17 Aug 2010")
        dt_versioni.Rows.Add("9.00.4305", "SQL Server 2005 SP3 CU10 ", "23 Jun 2010")
        dt_versioni.Rows.Add("9.00.4294", "SQL Server 2005 SP3 CU9 ", "19-apr-10")
        dt_versioni.Rows.Add("9.00.4285", "SQL Server 2005 SP3 CU8 ", "16-feb-10")

        dt_versioni.Rows.Add("9.00.4273", "SQL Server 2005 SP3 CU7 ", "21 Dec 2009")

        dt_versioni.Rows.Add("9.00.4266", "SQL Server 2005 SP3 CU6 ", "19 Oct 2009")
        dt_versioni.Rows.Add("9.00.4230", "SQL Server 2005 SP3 CU5 ", "17 Aug 2009")
        dt_versioni.Rows.Add("9.00.4226", "SQL Server 2005 SP3 CU4 ", "16 Jun 2009")
        dt_versioni.Rows.Add("9.00.4220", "SQL Server 2005 SP3 CU3 ", "21-apr-09")
        dt_versioni.Rows.Add("9.00.4211", "SQL Server 2005 SP3 CU2 ", "17-feb-09")
        dt_versioni.Rows.Add("9.00.4207", "SQL Server 2005 SP3 CU1 ", "20 Dec 2008")
        dt_versioni.Rows.Add("9.00.4053", "SQL Server 2005 SP3 GDR (Security Update) ", "13 Oct 2009")
        dt_versioni.Rows.Add("9.00.4035", "SQL Server 2005 SP3 ", "16 Dec 2008")
        dt_versioni.Rows.Add("9.00.3356", "SQL Server 2005 SP2 CU17 ", "21 Dec 2009")
        dt_versioni.Rows.Add("9.00.3355", "SQL Server 2005 SP2 CU16 ", "19 Oct 2009")
        dt_versioni.Rows.Add("9.00.3330", "SQL Server 2005 SP2 CU15 ", "18 Aug 2009")
        dt_versioni.Rows.Add("9.00.3328", "SQL Server 2005 SP2 CU14 ", "16 Jun 2009")
        dt_versioni.Rows.Add("9.00.3325", "SQL Server 2005 SP2 CU13 ", "21-apr-09")
        dt_versioni.Rows.Add("9.00.3315", "SQL Server 2005 SP2 CU12 ", "17-feb-09")
        dt_versioni.Rows.Add("9.00.3310", "SQL Server 2005 SP2 Security Update ", "10-feb-09")
        dt_versioni.Rows.Add("9.00.3301", "SQL Server 2005 SP2 CU11 ", "15 Dec 2008")
        dt_versioni.Rows.Add("9.00.3294", "SQL Server 2005 SP2 CU10 ", "20 Oct 2008")
        dt_versioni.Rows.Add("9.00.3282", "SQL Server 2005 SP2 CU9 ", "18 Aug 2008")
        dt_versioni.Rows.Add("9.00.3257", "SQL Server 2005 SP2 CU8 ", "16 Jun 2008")
        dt_versioni.Rows.Add("9.00.3239", "SQL Server 2005 SP2 CU7 ", "14-apr-08")
        dt_versioni.Rows.Add("9.00.3233", "SQL Server 2005 QFE Security Hotfix ", "8 Jul 2008")
        dt_versioni.Rows.Add("9.00.3228", "SQL Server 2005 SP2 CU6 ", "18-feb-08")
        dt_versioni.Rows.Add("9.00.3215", "SQL Server 2005 SP2 CU5 ", "17 Dec 2007")
        dt_versioni.Rows.Add("9.00.3200", "SQL Server 2005 SP2 CU4 ", "15 Oct 2007")
        dt_versioni.Rows.Add("9.00.3186", "SQL Server 2005 SP2 CU3 ", "20 Aug 2007")
        dt_versioni.Rows.Add("9.00.3175", "SQL Server 2005 SP2 CU2 ", "28 Jun 2007")
        dt_versioni.Rows.Add("9.00.3161", "SQL Server 2005 SP2 CU1 ", "15-apr-07")
        dt_versioni.Rows.Add("9.00.3152", "SQL Server 2005 SP2 Cumulative Hotfix ", "07-mar-07")
        dt_versioni.Rows.Add("9.00.3077", "SQL Server 2005 Security Update ", "10-feb-09")
        dt_versioni.Rows.Add("9.00.3054", "SQL Server 2005 KB934458 ", "05-apr-07")
        ' A four-part key. Input "9.00.3042.01" matches it exactly, while "9.0.3042.1" pads to
        ' "9.00.3042" and matches the next row instead.
        dt_versioni.Rows.Add("9.00.3042.01", "SQL Server 2005 SP2a", "05-mar-07")
        dt_versioni.Rows.Add("9.00.3042", "SQL Server 2005 SP2 ", "01-feb-07")
        dt_versioni.Rows.Add("9.00.2047", "SQL Server 2005 SP1 ", "")
        dt_versioni.Rows.Add("9.00.1399", "SQL Server 2005 RTM ", "01-nov-05")
        dt_versioni.Rows.Add("8.00.194", "SQL Server 2000", "")
        dt_versioni.Rows.Add("8.00.2039", "SQL Server 2000 SP4 ", "")
        ' The third part of the input is never padded, so a key with a leading zero like
        ' "8.00.0760" is only reached when the input itself carries that zero.
        dt_versioni.Rows.Add("8.00.0760", "SQL Server 2000 SP3 ", "")
        dt_versioni.Rows.Add("8.00.0534", "SQL Server 2000 SP2 ", "")
        dt_versioni.Rows.Add("8.00.0384", "SQL Server 2000 SP1 ", "")
        dt_versioni.Rows.Add("8.00.0194", "SQL Server 2000 RTM ", "")
        ' Rows for older releases follow the same three-part, two-digit-minor layout, and several
        ' have an empty date.
        dt_versioni.Rows.Add("7.00.1063", "SQL Server 7 SP4 ", "")
        dt_versioni.Rows.Add("7.00.0961", "SQL Server 7 SP3 ", "15 Dec 2000")
        dt_versioni.Rows.Add("7.00.0842", "SQL Server 7 SP2 ", "20-mar-00")
        dt_versioni.Rows.Add("7.00.0699", "SQL Server 7 SP1 ", "15 Jul 1999")

        dt_versioni.Rows.Add("7.00.0623", "SQL Server 7 RTM ", "")
        ' A three-part input such as "6.50.416" skips the padding step, because that only runs for
        ' four parts, and matches by exact text.
        dt_versioni.Rows.Add("6.50.416", "SQL Server 6.5 SP5a ", "")
        dt_versioni.Rows.Add("6.50.415", "SQL Server 6.5 SP5 ", "")
        dt_versioni.Rows.Add("6.50.281", "SQL Server 6.5 SP4 ", "")
        dt_versioni.Rows.Add("6.50.258", "SQL Server 6.5 SP3 ", "")
        dt_versioni.Rows.Add("6.50.240", "SQL Server 6.5 SP2 ", "")
        dt_versioni.Rows.Add("6.50.213", "SQL Server 6.5 SP1 ", "")
        dt_versioni.Rows.Add("6.50.201", "SQL Server 6.5 RTM ", "")


    End Sub

    ''' <summary>
    ''' Returns the trimmed release text of the first row whose trimmed key equals the input or its
    ''' padded three-part form. Otherwise it returns the input itself, including after an exception.
    ''' </summary>
    Public Function CercaDescrVersione(ByVal Versione As String) As String

        Dim VersioneProdotto As String
        ' Seeded with the input so that both the no-match path and the error path hand back the
        ' original string rather than an empty value.
        VersioneProdotto = Versione
        Try
            ' The enumeration reports four parts with a one-digit minor ("10.0.1600.22"), while most
            ' keys hold three parts with a two-digit minor ("10.00.1600"), so that form is tried too.
            Dim parti() As String = Split(Versione, ".")
            Dim TreParti As String = Versione
            ' Worked example: "10.0.1600.22" splits into {10, 0, 1600, 22}. PadLeft turns "0" into
            ' "00", giving "10.00.1600". A two-digit minor like "50" is left as is, so
            ' "10.50.2500.0" becomes "10.50.2500".
            If parti.Length = 4 Then TreParti = parti(0) & "." & parti(1).PadLeft(2, "0"c) & "." & parti(2)
            ' Rows are visited in the order they were added above, so when two rows could match,
            ' the earlier Rows.Add decides the result.
            For Each riga In dt_versioni.Rows
                ' Trimmed so that stray spaces in a key cannot block an otherwise equal match.
                Dim NumVersione As String = riga("NumVersione").ToString.Trim
                ' Either form is enough. The original string is compared too, so four-part keys
                ' and inputs already in three-part form still match.
                If NumVersione = Versione OrElse NumVersione = TreParti Then
                    VersioneProdotto = riga("Versione_Prodotto").ToString.Trim
                    Return VersioneProdotto
                End If

            Next

            ' Reached when the scan ends without a hit, returning the unchanged input.
            Return VersioneProdotto
        Catch ex As Exception
            ' Shows the error in a modal message box and falls through to the return below, so the
            ' caller still gets the input string.
            MsgBox(ex.Message)
        End Try

        ' Only reached after the catch block runs, returning the value seeded from the input.
        Return VersioneProdotto

    End Function

End Class

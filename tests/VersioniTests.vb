Imports DATI_SQL
Imports Xunit

Public Class VersioniTests

    <Fact>
    Public Sub CercaDescrVersione_GivesTrimmedNameOrTheBuildItself()
        Dim versioni As New clsVersioniSQL
        Assert.Equal("SQL Server 2008 R2 RTM", versioni.CercaDescrVersione("10.50.1600.1"))
        Assert.Equal("SQL Server 2008 RTM", versioni.CercaDescrVersione("10.0.1600.22"))
        ' Two spellings of one build, with and without a leading zero, must each find a catalogue
        ' name and must find different ones.
        Dim conZero = versioni.CercaDescrVersione("8.00.0194")
        Dim senzaZero = versioni.CercaDescrVersione("8.00.194")
        Assert.NotEqual("8.00.0194", conZero)
        Assert.NotEqual("8.00.194", senzaZero)
        Assert.NotEqual(conZero, senzaZero)
        ' A build missing from the catalogue comes back unchanged.
        Assert.Equal("1.2.3.4", versioni.CercaDescrVersione("1.2.3.4"))
    End Sub

End Class

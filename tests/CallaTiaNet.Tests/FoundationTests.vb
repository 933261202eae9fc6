Public Class FoundationTests

    <Fact>
    Public Sub HomePageCarriesTheCatalogueTotals()
        Dim m = Ui.MainForm()
        Dim data = Ui.FreshData(m)
        Dim one As New Catalogue
        one.Add("\", "A.TXT", 3000000).Add("\DOCS", "B.DOC", 2000000).Save(data, "ONE.CDX")
        Dim two As New Catalogue
        two.Add("\", "C.MP3", 4000000).Save(data, "TWO.CDX")
        File.WriteAllText(Path.Combine(data, "CDXML", "BROKEN.CDX"), "not a catalogue")
        Ui.Run(Sub() m.gotoHome())
        Dim page = Ui.StartupFile("homepage.htm")
        Assert.Contains("<b>2</b>", page)
        Assert.Contains("<b>3</b>", page)
        Assert.Contains("<b>9</b> MB", page)
        Assert.Contains("Total CDs: 2 / Total Files: 3", Ui.Run(Function() m.CDStats.Text))
    End Sub

End Class

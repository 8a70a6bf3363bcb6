''' <summary>
''' Starts the program, then on the UI thread checks that startup loaded the block library and its
''' version, read the price list, showed only the quote reference tab and filled a reference.
''' </summary>
Public Class DemarrageTests

    <Fact>
    Public Sub DemarrageDerriereLaLicence()
        Programme.Demarrer()
        Ui.Run(Sub()
                   Dim f = Programme.Form
                   Assert.NotNull(f.CurrentDocument.myDoc.Blocks.FindName("HMPOT20"))
                   Assert.Equal("2026.1", f.VersionBib)
                   Assert.Equal(20.5, f.MultiDECDataSet.Tarif.FindByRéférence("HMPOT20").Prix_U)
                   Assert.Equal({"TabRefDevis"}, Programme.OngletsAuDemarrage)
                   Assert.NotEqual("", f.txtRefDecompte.Text)
               End Sub)
    End Sub

End Class

Imports JSecurity

Public Class SecurityValuesTests

    <Fact>
    Public Sub StoresReadsBackUpdatesAndDeletes()
        ' The symbol is not stored yet, so the values added here exist only in memory until Save.
        Dim Sec As Security = Security.GetSecurity("TSTB")
        Sec.Values.AddUpdate("Price", "Test", "12.5")
        ' The second argument is read back as Quality and the third as QualityWeight.
        Sec.Values.UpdateQuality("Price", 1, 0.5F)
        Sec.Save()

        ' Loading again checks what Save stored, not the object in memory.
        Dim Back As Security = Security.GetSecurity("TSTB")
        Assert.Equal("12.5", Back.Values.ValueAsString("Price", True))
        Assert.Equal(1.0F, Back.Values.Quality("Price"))
        Assert.Equal(0.5F, Back.Values.QualityWeight("Price"))
        ' A second AddUpdate on the same name replaces the stored value.
        Back.Values.AddUpdate("Price", "Test", "13")
        Back.Save()
        Assert.Equal("13", Security.GetSecurity("TSTB").Values.ValueAsString("Price", True))

        Security.DeleteSecurity("TSTB")
        ' A deleted symbol still loads, but with no values.
        Assert.Equal(0, Security.GetSecurity("TSTB").Values.Count)
        Assert.DoesNotContain("TSTB", Security.GetAllSymbols)
    End Sub

End Class

Imports FS15_ModmanagerPro

''' <summary>
''' Checks that searching mods again with the same text moves to the next match, while new text
''' starts over from the top and ignores case.
''' </summary>
<Collection("Program")>
Public Class SearchTests
    <Fact>
    Public Sub SearchingAgainForTheSameTextStepsToTheNextHit()
        Dim sRepo As String = NewTempFolder()
        For Each sMod As String In {"AutoPilot", "FarmTractor", "FarmTrailer"}
            MakeZip(Path.Combine(sRepo, sMod & ".zip"), "modDesc.xml", ModDesc(sMod, ""))
        Next
        Using f As Form1 = MainWindowOver(sRepo)
            Assert.Equal(1, f.findMod("farm"))
            Assert.Equal(2, f.findMod("farm"))
            ' After the last match at index 2, the same text returns -1 rather than wrapping
            ' around to index 1.
            Assert.Equal(-1, f.findMod("farm"))
            ' A new text starts from the top.
            Assert.Equal(1, f.findMod("TRACTOR"))
            Assert.Equal(0, f.findMod("pilot"))
        End Using
    End Sub
End Class

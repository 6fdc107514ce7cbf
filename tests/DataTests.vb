Imports DRABETRO.Data

''' <summary>
''' DRABETROData: parameters, the XML store, translations and the log.
''' </summary>
Public Class DataTests
    Private ReadOnly msDir As String = Path.Combine(Path.GetTempPath(), "EasyTMTests", Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(msDir)
    End Sub

    <Fact>
    Public Sub ParametersSaveLoadAndIniOverride()
        Dim sFile As String = Path.Combine(msDir, "Param.xml")
        Dim oPar As New Parameters
        oPar.AddParam("Skin", "Default", True)
        oPar.AddParam("Temp", "x", False)
        oPar.LoadParams(sFile)
        oPar("Skin") = "Dark"
        oPar("Temp") = "y"
        oPar.SaveParams()

        Dim oNew As New Parameters
        oNew.AddParam("Skin", "Default", True)
        oNew.AddParam("Temp", "x", False)
        oNew.LoadParams(sFile)
        Assert.Equal("Dark", oNew("Skin"))
        Assert.Equal("x", oNew("Temp"))

        File.WriteAllText(Path.Combine(msDir, "Param_Skin.ini"), "Skin=Blue" & vbCrLf)
        oNew.ParseFolder(msDir)
        Assert.Equal("Blue", oNew("Skin"))
        Assert.False(File.Exists(Path.Combine(msDir, "Param_Skin.ini")))
    End Sub
End Class

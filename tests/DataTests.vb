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
        ' Only parameters added with True are saved: after reloading, Skin keeps "Dark" while Temp
        ' is back to its default "x".
        oPar.AddParam("Skin", "Default", True)
        oPar.AddParam("Temp", "x", False)
        ' The file does not exist yet, so LoadParams is expected to keep its path; SaveParams
        ' takes no path, and the reload reads "Dark" back from this file.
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

        ' A Param_Skin.ini holding Skin=Blue overrides the loaded value in ParseFolder, and the
        ' file is expected to be gone afterwards.
        File.WriteAllText(Path.Combine(msDir, "Param_Skin.ini"), "Skin=Blue" & vbCrLf)
        oNew.ParseFolder(msDir)
        Assert.Equal("Blue", oNew("Skin"))
        Assert.False(File.Exists(Path.Combine(msDir, "Param_Skin.ini")))
    End Sub

    <Fact>
    Public Sub XmlDbAddReadDelete()
        Dim sFile As String = Path.Combine(msDir, "Db.xml")
        Dim ox As New XmlDb("log", "ress")
        ox.InitWrite(sFile)
        ox.BuildNode("name", "a.gbx")
        ox.AddOne("BAY_a")
        ox.BuildNode("name", "b.gbx")
        ox.AddOne("BAY_b")
        ' BAY_a is deleted before saving, so the file holds one entry, and reading that missing
        ' key gives "?? " followed by the key.
        ox.DelOne("BAY_a")
        ox.SaveWrite(sFile)
        Dim oRead As New XmlDb("log", "ress")
        Assert.Equal(1, oRead.ReadAll(sFile).Count)
        Assert.Equal("b.gbx", oRead.ReadText("BAY_b", "name"))
        Assert.Equal("?? BAY_a", oRead.ReadText("BAY_a"))
    End Sub

    <Fact>
    Public Sub TraductorFormatsAndFallsBack()
        Dim sFile As String = Path.Combine(msDir, "Lang_Test.xml")
        File.WriteAllText(sFile, "<lang><text id=""HELLO"">Hello {0}</text><text id=""LBL"">Label</text></lang>")
        Dim oTrad As New Traductor(sFile)
        ' The {0} in the text takes the argument, and an unknown id gives "?? " followed by the
        ' id. TradForm sets the label's text from the entry its Tag names.
        Assert.Equal("Hello you", oTrad.Trad("HELLO", "you"))
        Assert.Equal("?? NONE", oTrad.Trad("NONE"))
        Dim oForm As New System.Windows.Forms.Panel
        Dim oLabel As New System.Windows.Forms.Label With {.Tag = "LBL", .Text = "x"}
        oForm.Controls.Add(oLabel)
        oTrad.TradForm(oForm)
        Assert.Equal("Label", oLabel.Text)
    End Sub

    <Fact>
    Public Sub LogWritesNumberedActions()
        Dim sFile As String = Path.Combine(msDir, "Log", "EasyTM_{0}.log")
        Log.InitLog(sFile, "False")
        Dim oLog As New Log("Test", "Action")
        oLog.Failure(New Exception("boom"), "Working on {0}", "menu")
        ' The {0} in the log name is today's date as yyyy-MM-dd. The action is expected under
        ' number 0002, with each of its lines carrying that number.
        Dim sText As String = File.ReadAllText(String.Format(sFile, Date.Today.ToString("yyyy-MM-dd")))
        Assert.Contains("0002 Test/Action starts at", sText)
        Assert.Contains("0002  - Working on menu", sText)
        Assert.Contains("0002  > Failure : boom", sText)
    End Sub
End Class

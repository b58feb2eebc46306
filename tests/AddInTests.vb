Imports ArcMapAddin1
Imports ArcMapAddin1.My.Internal
Imports ESRI.ArcGIS.ArcMapUI

''' <summary>
''' Every test runs on the one shared host from ArcMapHost, and tests count open forms, so Dispose
''' closes whatever a test left open before the next test starts.
''' </summary>
Public Class AddInTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
    End Sub

    <Fact>
    Public Sub TheStartupObjectTakesArcMapsHook()
        ' Unhooking the startup object the host made must clear GetThis. Hooking it again must
        ' succeed, while the Hook of any other new instance returns False.
        Dim startup = Host().StartupObject
        startup.Unhook()
        Assert.Null(AddInStartupObject.GetThis())

        Assert.True(startup.Hook(Host().Application))
        Assert.False(New AddInStartupObject().Hook(Host().Application))
        ' The test expects this rejected Hook to still keep its argument: GetHook(Of String)
        ' returns it, and GetHook(Of IMxApplication) still gives the application.
        Assert.False(New AddInStartupObject().Hook("later hook"))
        Assert.Same(startup, AddInStartupObject.GetThis())
        Assert.Same(Host().Application, AddInStartupObject.GetHook(Of IMxApplication)())
        Assert.Equal("later hook", AddInStartupObject.GetHook(Of String)())
        Assert.Same(Host().Application, Global.ArcMapAddin1.My.ArcMap.Application)
    End Sub

    <Fact>
    Public Sub AddDataFrameFillsAnEmptyFrameElseAddsOne()
        Dim button = ButtonOf(Of AddDataFrame)()
        ' GetLayerPath is written with backslashes, so they are turned into this system's
        ' separator. The test expects the parent folder not to exist yet, and it deletes that
        ' folder at the end.
        Dim folder As String = button.GetLayerPath().Replace("\"c, Path.DirectorySeparatorChar)
        Dim made As String = Path.GetDirectoryName(folder)
        Assert.False(Directory.Exists(made))
        Dim document = NewDocument()
        Try
            ' With no layer folder, a click shows exactly one message box.
            Assert.Equal(1, CloseMessages(AddressOf button.Click))

            Directory.CreateDirectory(folder)
            For Each name In {"25000", "200000", "50000"}
                File.WriteAllText(Path.Combine(folder, name & ".lyr"), "")
            Next
            Dim first = document.FocusMap
            button.Click()
            Assert.Same(first, document.FocusMap)
            Assert.Equal("数値地図画像変換", first.Name)
            ' The layers come out as 50000, 25000, 200000, which is not the order the files were
            ' written. So the order comes from the button, not from the folder listing.
            Assert.Equal({"50000", "25000", "200000"}, Enumerable.Range(0, first.LayerCount).Select(Function(i) first.Layer(i).Name))

            button.Click()
            ' The frame is already filled, so the second click adds a new frame that becomes the
            ' focus map, and the first frame keeps its three layers.
            Assert.NotSame(first, document.FocusMap)
            Assert.Equal("数値地図画像変換", document.FocusMap.Name)
            Assert.Equal(3, document.FocusMap.LayerCount)
            Assert.Equal("50000", document.FocusMap.Layer(0).Name)
            Assert.Equal(3, first.LayerCount)
        Finally
            Directory.Delete(made, True)
        End Try
    End Sub

    <Fact>
    Public Sub OpenDialogOpensOneDialogAndDeletesTheTempImages()
        Dim button = ButtonOf(Of OpenDialog)()
        Dim temp As String = NewFolder()
        Dim oldTemp As String = Environment.GetEnvironmentVariable("temp")
        ' Only the first two files are expected to be deleted. The shorter DMRaster name and
        ' other.img must remain.
        For Each name In {"DMRaster_1a2b3c4d.tif.img", "DMRaster_1a2b3c4d.tif.img.aux.xml", "DMRaster_1a2b.tif.img", "other.img"}
            File.WriteAllText(Path.Combine(temp, name), "")
        Next
        Environment.SetEnvironmentVariable("temp", temp)
        Try
            Dim document = NewDocument()
            ' The focus map is not yet named 数値地図画像変換, so the click shows one message and opens no
            ' dialog.
            Assert.Equal(1, CloseMessages(AddressOf button.Click))
            Assert.Empty(OpenFormsOf(Of Standard.img25kdialog)())

            document.FocusMap.Name = "数値地図画像変換"
            Assert.Equal(2, CloseMessages(Sub()
                                              button.Click()
                                              button.Click()
                                          End Sub))
            ' Two clicks give two messages, yet only one dialog stays open.
            Assert.Single(OpenFormsOf(Of Standard.img25kdialog)())
            Assert.Equal({"DMRaster_1a2b.tif.img", "other.img"}, Directory.GetFiles(temp).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Finally
            Environment.SetEnvironmentVariable("temp", oldTemp)
            Directory.Delete(temp, True)
        End Try
    End Sub

    <Fact>
    Public Sub HelpOpensTheManualBesideTheAddIn()
        ButtonOf(Of Help)().Click()
        ' Only checks that manual.pdf exists beside the add-in, not that it was opened.
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(GetType(Help).Assembly.Location), "manual.pdf")))
    End Sub
End Class

Imports ESRI.ArcGIS.Carto
Imports Standard

Public Class StandardTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own new temporary folder, and Dispose deletes it after closing the forms.
    ''' </summary>
    Private ReadOnly m_folder As String = NewFolder()

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseForms()
        Directory.Delete(m_folder, True)
    End Sub

    ''' <summary>
    ''' Writes an empty file for each name, first creating any folder the name contains, and returns
    ''' the root folder.
    ''' </summary>
    Private Function MakeFiles(ByVal ParamArray names() As String) As String
        For Each name In names
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(m_folder, name)))
            File.WriteAllText(Path.Combine(m_folder, name), "")
        Next
        Return m_folder
    End Function

    ''' <summary>
    ''' The dialog as OpenDialog creates it, on the application that the add-in was handed.
    ''' </summary>
    Private Function OpenDialog() As img25kdialog
        Dim dialog As New img25kdialog(Global.ArcMapAddin1.My.ArcMap.Application)
        ' The dialog is shown so that Application.OpenForms lists it along with the status form
        ' that the conversion opens.
        dialog.Show()
        Return dialog
    End Function

    <Fact>
    Public Sub ConvertFiltersTheIndexLayerAndShowsTheImages()
        Host()
        Dim indexLayer As New FeatureLayerClass With {.Name = "25000"}
        NewDocument().FocusMap.AddLayer(indexLayer)
        MakeFiles("other.csv", "sheet\img1.TIF", "sheet\img2.TIF")
        ' Each row gets 40 more fields of 35. The last row has an empty first field, which yields
        ' no term in the expected filter.
        Dim columns As String = String.Concat(Enumerable.Repeat(",35", 40))
        File.WriteAllLines(Path.Combine(m_folder, "KANRI.csv"), {"mesh_code" & columns, "A" & columns, "B" & columns, columns})

        Dim dialog = OpenDialog()
        dialog.infolderbox.Text = m_folder
        ' The file is KANRI.csv but the box lists it in upper case, and other.csv is not listed.
        Assert.Equal({"KANRI.CSV"}, dialog.kanrifilebox.Items.Cast(Of String)())
        dialog.kanrifilebox.SelectedIndex = 0
        dialog.scalebox.SelectedItem = "25000"
        ' No message box means that GetSubfolders found images and that the Catch in
        ' convertbutton_Click was not reached.
        Assert.Equal(0, CloseMessages(AddressOf dialog.convertbutton.PerformClick))

        Assert.Equal("mesh_code = A or mesh_code = B", indexLayer.DefinitionExpression)
        Dim status As String = OpenFormsOf(Of img25kstatus)().Single().statustext.Text
        ' The two TIF files in sheet give an image count of 2.
        Assert.Contains("2", status)
        Assert.Contains("img1", status)
        Assert.Contains("img2", status)
    End Sub

    <Fact>
    Public Sub TheDialogReportsAFolderWithoutTablesAndAMissingFolder()
        Host()
        Dim dialog = OpenDialog()
        ' The folder holds no tables, so setting the text shows one message.
        Assert.Equal(1, CloseMessages(Sub() dialog.infolderbox.Text = m_folder))
        Assert.Equal(1, CloseMessages(Sub()
                                          ' Directory.Exists("") is False, so TextChanged checks
                                          ' nothing here. The click on a missing folder shows one
                                          ' message in all and opens no status form.
                                          dialog.infolderbox.Text = ""
                                          dialog.convertbutton.PerformClick()
                                      End Sub))
        Assert.Empty(OpenFormsOf(Of img25kstatus)())
    End Sub

    <Fact>
    Public Sub CheckFolderListsOnlyTheSevenIndexTables()
        Dim tables = {"KANRI.CSV", "KANRI2K.CSV", "KANRI2KN.CSV", "KANRI2KN_ALL.CSV", "KANRI2KW.CSV", "KANRI2KW_ALL.CSV", "KANRI2KZ.CSV"}
        ' kanri3.csv, other.csv and KANRI.txt must be left out of the list.
        MakeFiles(tables.Select(Function(t) t.Replace(".CSV", ".csv")).Concat({"kanri3.csv", "other.csv", "KANRI.txt"}).ToArray())
        ' The constructor registers the dialog as CheckFolder.DialogInstance, so
        ' checkFolderFunction fills this dialog's box even though no application or file array is
        ' passed.
        Dim dialog As New img25kdialog(Nothing)
        Call New CheckFolder().checkFolderFunction(m_folder, Nothing, "")
        ' The names are sorted ordinally, so the order of the list itself is not tested.
        Assert.Equal(tables, dialog.kanrifilebox.Items.Cast(Of String)().OrderBy(Function(t) t, StringComparer.Ordinal))
    End Sub

    <Fact>
    Public Sub GetSubfoldersReadsTheFolderFor200000AndOneLevelDownOtherwise()
        MakeFiles("top.TIF", "a\a1.TIF", "a\a2.TIF", "b\b1.TIF", "a\deeper\d1.TIF")
        Dim count As Long = 0
        Dim names As New ArrayList
        ' At 200000 only the folder itself is read, so just top.TIF counts.
        ReadKanri.GetSubfolders(m_folder, New ArrayList, names, count, "200000")
        Assert.Equal(1, count)
        Assert.Equal({"top"}, names.Cast(Of String)())

        ' Reset so that the next assertions see only the second call.
        count = 0
        names.Clear()
        ' At any other scale only files exactly one level down count: a and b, but not top.TIF or
        ' deeper\d1.TIF.
        ReadKanri.GetSubfolders(m_folder, New ArrayList, names, count, "25000")
        Assert.Equal(3, count)
        Assert.Equal({"a1", "a2", "b1"}, names.Cast(Of String)().OrderBy(Function(n) n))
    End Sub

    <Fact>
    Public Sub FindLayerReturnsNothingForANameThatIsNotThere()
        Host()
        NewDocument().FocusMap.AddLayer(New FeatureLayerClass With {.Name = "25000"})
        ' The dialog is not used again. Constructing it sets the application whose focus map
        ' FindLayer searches.
        Dim dialog As New img25kdialog(Global.ArcMapAddin1.My.ArcMap.Application)
        Assert.Null(New Conv4mapDef().FindLayer("50000"))
    End Sub
End Class

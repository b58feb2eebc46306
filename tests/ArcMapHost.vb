Imports ESRI.ArcGIS.ArcMapUI

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The stand-in ArcMap, started once for all tests on the add-in built beside them, and what the
''' tests do there as its user.
''' </summary>
Module ArcMapHost
    Private s_host As AddInHost

    Function Host() As AddInHost
        If s_host Is Nothing Then s_host = New AddInHost(AppDomain.CurrentDomain.BaseDirectory)
        Return s_host
    End Function

    Function NewDocument() As MxDocumentClass
        Dim document As New MxDocumentClass
        Host().Application.Document = document
        Return document
    End Function

    Function ButtonOf(Of T As ESRI.ArcGIS.Desktop.AddIns.Button)() As T
        Return Host().Buttons.Select(Function(item) item.Value).OfType(Of T)().Single()
    End Function

    Function OpenFormsOf(Of T As Form)() As T()
        Return System.Windows.Forms.Application.OpenForms.OfType(Of T)().ToArray()
    End Function

    ''' <summary>
    ''' Runs action, closes each message box that it shows, and returns how many there were.
    ''' </summary>
    Function CloseMessages(ByVal action As Action) As Integer
        Dim closed As Integer = 0
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each box In OpenFormsOf(Of Form)().Where(Function(f) f.Modal)
                                           box.Close()
                                           closed += 1
                                       Next
                                   End Sub
            timer.Start()
            action()
        End Using
        Return closed
    End Function

    Sub CloseForms()
        For Each form In OpenFormsOf(Of Form)()
            form.Close()
        Next
    End Sub

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "arcmaptest-" & Guid.NewGuid().ToString("N"))).FullName
    End Function
End Module

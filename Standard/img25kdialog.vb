Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Framework

''' <summary>
''' The conversion dialog. It lists the index tables of the input folder; 変換 filters the focus
''' map's index layer of the chosen scale to the meshes of the chosen table and shows the images.
''' </summary>
Public Class img25kdialog

    ''' <summary>
    ''' The ArcMap application whose focus map Conv4mapDef.FindLayer searches.
    ''' </summary>
    Friend ReadOnly m_application As IApplication
    ''' <summary>
    ''' The .csv files of the input folder, as CheckFolder found them.
    ''' </summary>
    Private m_kanrifiles() As String

    Public Sub New(ByVal application As IApplication)
        InitializeComponent()
        m_application = application
        CheckFolder.DialogInstance = Me
    End Sub

    Private Sub browsebutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles browsebutton.Click
        If folderdialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            infolderbox.Text = folderdialog.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' CheckFolder fills the registered dialog. OpenDialog builds a dialog on every click, shown or
    ''' not, so this one registers itself again before it asks.
    ''' </summary>
    Private Sub infolderbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles infolderbox.TextChanged
        Dim kanriname As String = ""
        If IO.Directory.Exists(infolderbox.Text) Then
            CheckFolder.DialogInstance = Me
            Call New CheckFolder().checkFolderFunction(infolderbox.Text, m_kanrifiles, kanriname)
        End If
    End Sub

    Private Sub convertbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles convertbutton.Click
        Dim subFolders As New ArrayList
        Dim imageNames As New ArrayList
        Dim imageCount As Long = 0
        Dim filter As String = ""
        Try
            ' GetSubfolders has already told the user when it found no image.
            ReadKanri.GetSubfolders(infolderbox.Text, subFolders, imageNames, imageCount, scalebox.Text)
            If imageCount = 0 Then Return
            ' The box lists the names in upper case; the file keeps its own case, which counts on Linux.
            Dim kanripath As String = m_kanrifiles.First(Function(f) IO.Path.GetFileName(f).ToUpper() = kanrifilebox.Text)
            ReadKanri.ReadKanriName(kanrifilebox.Text, kanripath, scalebox.SelectedIndex + 1, filter)

            Dim indexLayer As IFeatureLayerDefinition = New Conv4mapDef().FindLayer(scalebox.Text)
            indexLayer.DefinitionExpression = filter
            CType(m_application.Document, IMxDocument).UpdateContents()

            Dim status As New img25kstatus
            status.statustext.Text = "画像数: " & imageCount & vbNewLine &
                String.Join(vbNewLine, imageNames.ToArray()) & vbNewLine & filter
            status.Show()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "地図画像変換")
        End Try
    End Sub
End Class

' Shows the conversion dialog only when the focused map is the one named "数値地図画像変換", first showing
' a message box the user can suppress. Leftover temporary DMRaster image files are removed on
' every click. The sFormName field carries the first dialog's title between clicks so that
' FormShow can avoid opening a second copy. WindowsSDK declares the shell message box call and its
' flag values.
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.Desktop.AddIns

Imports System.IO

Public Class OpenDialog
    Inherits ESRI.ArcGIS.Desktop.AddIns.Button
    Private sFormName = ""

    Public Sub New()

    End Sub

    Protected Overrides Sub OnClick()

        ''アプリケーションの設定
        Dim pMxDoc As IMxDocument = My.ArcMap.Application.Document
        Dim pMap As ESRI.ArcGIS.Carto.IMap = pMxDoc.FocusMap

        Dim R As Long 'ダイアログボックスの応答を保存
        Try
            ' The name must match the one AddDataFrame gives its map, so this branch asks the user
            ' to add that frame first.
            If pMap.Name <> "数値地図画像変換" Then
                MsgBox("数値地図画像変換用データフレームを追加してください。", vbInformation, "数値地図画像変換")
            Else
                Try
                    'ダイアログメッセージの呼び出し
                    R = SHMessageBoxCheck(IntPtr.Zero, "このツールは数値地図25000（地図画像）、数値地図50000（地図画像）、数値地図200000（地図画像）を対象とするツールです。", "数値地図画像変換ツール", MessageBoxCheckFlags.MB_OK, 0, "DMRaster")

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                '表示しているフォームが一枚か判定し処理
                FormShow(sFormName)

            End If
        Catch ex As IOException
            Console.WriteLine("エラー:{0}", ex.Message)
        End Try

        ' Runs on every click, whether or not the dialog was shown.
        CleanupTempIMG()

        My.ArcMap.Application.CurrentTool = Nothing
    End Sub

    ''' <summary>
    ''' formName is the caller's field and gets the first dialog's title. On later clicks, a
    ''' dialog is shown only when no open form has that title. A new dialog object is built on every
    ''' call, even when it is not shown.
    ''' </summary>
    Private Sub FormShow(ByRef formName As String)
        Dim newFrm = New Standard.img25kdialog(My.ArcMap.Application)
        Dim frm As Form

        If formName.Length = 0 Then
            newFrm.Show()
            formName = newFrm.Text
        Else
            For Each frm In System.Windows.Forms.Application.OpenForms()
                If frm.Text = formName Then
                    Exit Sub
                End If
            Next
            newFrm.Show()
        End If
    End Sub

    Protected Overrides Sub OnUpdate()
    End Sub

    ''' <summary>
    ''' Deletes .img files in the user's temp folder whose names match the pattern, then their
    ''' .img.aux.xml side files; any file whose deletion raises an IOException is skipped. The
    ''' leading \D matches one non-digit character before "MRaster_", such as the path's backslash,
    ''' so a name like ...\DMRaster_ab12cd34.x1y.img matches.
    ''' </summary>
    Private Function CleanupTempIMG()
        Dim reg As New System.Text.RegularExpressions.Regex( _
            "\DMRaster_[a-z0-9]{8}\.[a-z0-9]{3}\.img$", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase _
            )
        Dim regXML As New System.Text.RegularExpressions.Regex( _
            "\DMRaster_[a-z0-9]{8}\.[a-z0-9]{3}\.img.aux.xml$", _
            System.Text.RegularExpressions.RegexOptions.IgnoreCase _
            )

        Dim object_file() As String

        object_file = Directory.GetFiles(Environ("temp"), "*.img")
        ' The loop runs up to Length, one past the last index; the guard below skips that final
        ' pass, so an empty list deletes nothing.
        For i = 0 To object_file.Length
            If i < object_file.Length Then
                Try
                    If reg.IsMatch(object_file(i)) Then
                        System.IO.File.Delete(object_file(i))
                    End If
                Catch ex As IOException
                    Continue For
                End Try
            End If
        Next

        object_file = Directory.GetFiles(Environ("temp"), "*.img.aux.xml")
        For i = 0 To object_file.Length
            If i < object_file.Length Then
                Try
                    If regXML.IsMatch(object_file(i)) Then
                        System.IO.File.Delete(object_file(i))
                    End If
                Catch ex As IOException
                    Continue For
                End Try
            End If
        Next
    End Function
End Class

Public Module WindowsSDK

    Public Declare Function SHMessageBoxCheck Lib "shlwapi.dll" Alias "SHMessageBoxCheckA" ( _
            ByVal hwnd As IntPtr, _
            ByVal pszText As String, _
            ByVal pszTitle As String, _
            ByVal uType As UInteger, _
            ByVal iDefault As Integer, _
            ByVal pszRegVal As String _
            ) As Long

    ''' <summary>
    ''' These match the Win32 MB_ values.
    ''' </summary>
    Enum MessageBoxCheckFlags As Integer
        MB_OK = 0                     ' ＯＫ ボタンだけのメッセージ ボックス。
        MB_OKCANCEL = 1               ' OK ボタンと [キャンセル] ボタンを表示します。
        MB_YESNO = 4                  ' はい ボタンといいえ ボタン
        MB_ICONHAND = &H10          ' シンボル: エラーが発生しました。
        MB_ICONQUESTION = &H20      ' シンボル: 操作を確認します。
        MB_ICONEXCLAMATION = &H30   ' シンボル: 操作に関する警告を提供します。
        MB_ICONINFORMATION = &H40   ' シンボル情報: 結果を確認します。
    End Enum

End Module

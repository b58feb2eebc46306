' Lists the CSV files of an input folder and adds those whose uppercased name is one of seven
' index names to the combo box of the shared dialog instance. Both the file list and the last
' examined name are set through ByRef and also returned as a two-element array.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.IO
Public Class CheckFolder
    Public Shared Property DialogInstance As img25kdialog
    Function checkFolderFunction(ByVal Infolder As String, ByRef Kanrifiles() As String, ByRef kanriname As String)
        Dim img25kdialog As img25kdialog = DialogInstance
        Dim kariname As String
        ' An empty path skips all work, so both ByRef arguments come back unchanged.
        If Infolder <> "" Then
            Kanrifiles = System.IO.Directory.GetFiles(Infolder, "*.csv")
            '入力チェック
            If Kanrifiles.Length = 0 Then
                ' With no CSV present, the user is warned and the name cleared before an early
                ' return, leaving the combo box's old items in place.
                MsgBox("入力フォルダーが正しくありません。選択しなおしてください。", MsgBoxStyle.Critical, "「入力フォルダー」")
                kanriname = ""
                Return {Kanrifiles, kanriname}
            End If

            '管理ファイルコンボボックス登録
            img25kdialog.kanrifilebox.Items.Clear()
            For Each kariname In Kanrifiles
                ' After the loop, kanriname holds the last file's uppercased name whether it
                ' matched or not.
                kanriname = Dir(Trim(kariname), FileAttribute.Normal)
                kanriname = StrConv(kanriname, VbStrConv.Uppercase)

                ' Only these seven index names are listed, in upper case. Case is ignored because
                ' the name is uppercased above.
                If kanriname = "KANRI.CSV" Or
                    kanriname = "KANRI2K.CSV" Or
                    kanriname = "KANRI2KW.CSV" Or
                    kanriname = "KANRI2KN.CSV" Or
                    kanriname = "KANRI2KZ.CSV" Or
                    kanriname = "KANRI2KN_ALL.CSV" Or
                    kanriname = "KANRI2KW_ALL.CSV" Then
                    img25kdialog.kanrifilebox.Items.Add(kanriname)
                End If

            Next
        End If
        Return {Kanrifiles, kanriname}
    End Function
End Class

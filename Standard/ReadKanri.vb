' Shared helpers that gather TIF image names from a map folder tree and read a comma-separated
' management table. GetSubfolders fills caller-owned lists and a running count passed by
' reference. ReadKanriName reads the table through VB file number 1, skips its first line, builds
' an "or"-joined mesh_code filter, and turns degree/minute/second columns into decimal degrees.
' The two methods share no state, and nothing requires them to run in a particular order.
Imports System.IO

Public Class ReadKanri


    Private Sub OpenKanri(ByVal kanriname As String, ByVal kanritxt As String, ByVal img25kdialog As System.Windows.Forms.FormWindowState)
        Dim index As Integer = 1
        Dim j As Integer = 0
    End Sub

    ''' <summary>
    ''' Results are appended, not reset. ImagefileNum is added to, so a nonzero starting value
    ''' suppresses the empty warning. Only one level of subfolders is scanned, with no recursion.
    ''' </summary>
    Public Shared Sub GetSubfolders(ByVal folderName As String, ByRef subFolders As ArrayList, ByRef imageNames As ArrayList, ByRef ImagefileNum As Long, ByVal scale As String)
        Dim subFolder As String
        Dim tmp() As String
        ' Exact string match: any other scale value, including an empty one, takes the subfolder
        ' branch.
        If scale = "200000" Then
            '拡張子がtifのファイル名を見つけて配列にコピー
            tmp = Directory.GetFiles(folderName, "*.TIF")

            '20万レイヤーのファイル配列数を見てる。
            Dim i As Integer
            For i = 0 To tmp.Length - 1
                ' Only the base name is kept, e.g. "D:\img\ABC.TIF" becomes "ABC".
                imageNames.Add(IO.Path.GetFileNameWithoutExtension(tmp(i)))
            Next
            ImagefileNum += tmp.Length

        Else
            ' Every subfolder path is recorded, even one holding no TIF files.
            For Each subFolder In Directory.GetDirectories(folderName)
                subFolders.Add(subFolder)
                '拡張子がtifのファイル名を見つけて配列にコピー
                tmp = Directory.GetFiles(subFolder, "*.TIF")

                '2.5万レイヤーのファイル配列数を見てる。
                Dim i As Integer
                For i = 0 To tmp.Length - 1
                    imageNames.Add(IO.Path.GetFileNameWithoutExtension(tmp(i)))
                Next
                ImagefileNum += tmp.Length
            Next
        End If

        ' The caller gets no other failure signal, so it must check ImagefileNum itself.
        If ImagefileNum = 0 Then
            MsgBox("画像が存在しないか、フォルダー構成が正しくありません。ファイルを選択しなおしてください。", MsgBoxStyle.Critical, "地図画像変換")
            Exit Sub
        End If

    End Sub

    Public Shared Sub ReadKanriName(ByVal Kanritxt As String, ByVal kanriname As String, ByVal LayerIndex As Integer, ByRef str As String)
        Dim tmp() As String
        Dim index As Integer = 1
        Dim tmpMeshcode As String

        Dim tmpKanri As String = ""
        Dim tmpAreaX1 As Double
        Dim tmpAreaX2 As Double

        Dim tmpAreaY1 As Double
        Dim tmpAreaY2 As Double

        ' File number 1 is fixed, so this open fails if number 1 is already in use.
        FileSystem.FileOpen(1, kanriname, OpenMode.Input, OpenAccess.Read)
        Try
            While Not FileSystem.EOF(1)
                Dim tmpdata As String = FileSystem.LineInput(1)
                ' index starts at 1, so the first line is treated as a header and skipped.
                If index <> 1 Then
                    tmp = Split(tmpdata, ",")
                    ' Rows with an empty first column add nothing to str.
                    If tmp(0) <> "" Then
                        ' str is ByRef and appended to. Rows 5339 and 5340 on an empty str give
                        ' "mesh_code = 5339 or mesh_code = 5340".
                        If str = "" Then
                            str = str & "mesh_code = " & tmp(0)
                        Else
                            str = str & " or " & "mesh_code = " & tmp(0)

                        End If


                        ' The name is compared in upper case, so "kanri2kw_all.csv" also matches.
                        If StrConv(Kanritxt, vbUpperCase) = "KANRI2KW_ALL.CSV" Then
                            tmpMeshcode = tmp(0)
                            tmpKanri = tmp(4) & vbNewLine & "(" & tmpMeshcode & ")"
                        ElseIf StrConv(Kanritxt, vbUpperCase) = "KANRI2KN_ALL.CSV" Then
                            tmpMeshcode = tmp(0)
                            tmpKanri = tmp(2) & vbNewLine & "(" & tmpMeshcode & ")"
                        End If
                        '2.5万の範囲を設定するため座標を取得
                        If LayerIndex = 1 Then
                            '市区町村については外周の行政界座標を取得
                            If StrConv(Kanritxt, vbUpperCase) = "KANRI2KZ.CSV" Then
                                ' Degrees + minutes/60 + seconds/3600, with strings converted
                                ' implicitly. For example, 35, 30, 36 gives 35.51. A non-numeric
                                ' field raises a cast error, and a short row raises an index
                                ' error.
                                tmpAreaX1 = tmp(26) + tmp(27) / 60 + tmp(28) / 3600
                                tmpAreaX2 = tmp(38) + tmp(39) / 60 + tmp(40) / 3600

                                tmpAreaY1 = tmp(23) + tmp(24) / 60 + tmp(25) / 3600
                                tmpAreaY2 = tmp(35) + tmp(36) / 60 + tmp(37) / 3600
                            Else
                                tmpAreaX1 = tmp(17) + tmp(18) / 60 + tmp(19) / 3600
                                tmpAreaX2 = tmp(29) + tmp(30) / 60 + tmp(31) / 3600

                                tmpAreaY1 = tmp(14) + tmp(15) / 60 + tmp(16) / 3600
                                tmpAreaY2 = tmp(26) + tmp(27) / 60 + tmp(28) / 3600
                            End If
                        ElseIf LayerIndex = 2 Then
                            tmpAreaX1 = tmp(20) + tmp(21) / 60 + tmp(22) / 3600
                            tmpAreaX2 = tmp(32) + tmp(33) / 60 + tmp(34) / 3600

                            tmpAreaY1 = tmp(17) + tmp(18) / 60 + tmp(19) / 3600
                            tmpAreaY2 = tmp(29) + tmp(30) / 60 + tmp(31) / 3600
                        End If
                        '管理テーブル”KANRI2KN_ALL.CSV”だけ座標位置が異なるための対処。
                        If StrConv(Kanritxt, vbUpperCase) = "KANRI2KN_ALL.CSV" Then
                            tmpAreaX1 = tmp(22) + tmp(23) / 60 + tmp(24) / 3600
                            tmpAreaX2 = tmp(34) + tmp(35) / 60 + tmp(36) / 3600

                            tmpAreaY1 = tmp(19) + tmp(20) / 60 + tmp(21) / 3600
                            tmpAreaY2 = tmp(31) + tmp(32) / 60 + tmp(33) / 3600
                        ElseIf StrConv(Kanritxt, vbUpperCase) = "KANRI2KW_ALL.CSV" Then
                            tmpAreaX1 = tmp(26) + tmp(27) / 60 + tmp(28) / 3600
                            tmpAreaX2 = tmp(38) + tmp(39) / 60 + tmp(40) / 3600

                            tmpAreaY1 = tmp(23) + tmp(24) / 60 + tmp(25) / 3600
                            tmpAreaY2 = tmp(35) + tmp(36) / 60 + tmp(37) / 3600
                        End If
                    End If
                End If
                index = index + 1
            End While
        Finally
            ' Finally releases file number 1 even when a row fails to parse.
            FileSystem.FileClose(1)
        End Try
    End Sub


End Class

' Drives Excel through COM interop: it starts Excel while recording the EXCEL processes that came
' with it, reads report folders and file names from the application settings, and edits worksheets
' by setting values, inserting, copying and deleting rows and columns, and changing font colour.
' Each settings getter returns the value through its ByRef argument; it returns True when the
' value is set, and otherwise shows message E0108 through CommonMsg and returns False. Each
' worksheet helper takes a Range from the sheet, acts on it, shows any exception in a message box
' instead of passing it on, and in Finally hands every Range it took to ReleaseCom. The sheet
' itself is never released here, so it stays the caller's to free. Option Strict Off allows the
' late-bound calls below, such as assigning the Object from Columns or Rows to a Range and
' assigning a String to Font.ColorIndex.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal

Public Class clsExcelOutPut

    '=========================================================
    ' クラス名    ：clsExcelOutPut
    ' 機能        ：Excel出力関連処理
    '
    ' 機能説明    ：Excel出力を行う
    '
    '---------------------------------------------------------
    ' 作成日      ：2015/5/28
    '=========================================================

    ''' <summary>
    ''' Starts Excel and adds to ownIds the EXCEL processes that appeared with it, so that a report's
    ''' ExcelProcessKill ends only the processes that the report started.
    ''' </summary>
    Public Shared Function NewApplication(ByVal ownIds As IList) As Excel.Application
        ' Takes the IDs of the EXCEL processes that are running before Excel is started, so the
        ' processes that appear afterwards can be picked out.
        Dim before As Integer() = Process.GetProcessesByName("EXCEL").Select(Function(x) x.Id).ToArray()
        ' Creating the Application object starts an EXCEL process through COM.
        Dim app As New Excel.Application
        ' Except keeps the current IDs that were not in the first snapshot. For example, if before
        ' is {100, 200} and the processes are now {100, 200, 340}, only 340 is added.
        For Each id As Integer In Process.GetProcessesByName("EXCEL").Select(Function(x) x.Id).Except(before)
            ' The IDs are added to ownIds and the list is never cleared, so calling this several
            ' times with the same list adds the IDs from every call.
            ownIds.Add(id)
        Next
        Return app
    End Function

    ''' <summary>
    ''' Returns name with each character not allowed in a file name replaced by "_".
    ''' </summary>
    Public Shared Function FileNamePart(ByVal name As String) As String
        ' Splitting on the invalid characters and joining with "_" puts "_" in place of each one.
        ' For example, "a<>b" gives "a__b", because each invalid character becomes its own
        ' underscore. The set of invalid characters comes from IO.Path and depends on the
        ' platform.
        Return String.Join("_", name.Split(IO.Path.GetInvalidFileNameChars()))
    End Function

    '=========================================================
    'Excelテンプレート保存パス取得
    '
    '機能       : Excelテンプレート保存パス取得を行う
    '引数       : strTMPPath As String
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excelテンプレート保存パスの取得を行う
    '---------------------------------------------------------
    '作成日     : 2015/05/28
    '=========================================================
    Public Function GetExcelTmpPath(ByRef strTMPPath As String) As Boolean

        ' CommonMsg is used only to show the error when the setting is missing.
        Dim objMsg As New CommonMsg

        ' AppSettings.Get returns Nothing for a key that is not configured. VB's = "" treats
        ' Nothing as equal to "", so a missing key and an empty value both take the failure
        ' branch.
        strTMPPath = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelTMPPath")

        If strTMPPath = "" Then
            ' The message names the setting and its key so the user can see which entry to fill
            ' in. The unused message arguments are passed as empty strings.
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excelテンプレート保存パス(ExcelTMPPath)", "", "", "", "")
            ' On failure strTMPPath still holds the Nothing or empty string that was read, so
            ' callers must check the return value before they use it.
            GetExcelTmpPath = False
        Else
            GetExcelTmpPath = True
        End If
        
    End Function

    '=========================================================
    'Excel請求書保存パス取得
    '
    '機能       : Excel請求書保存パス取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel請求書保存パスの取得を行う
    '---------------------------------------------------------
    '作成日     : 2015/05/28
    '=========================================================
    Public Function GetExcelSavePath(ByRef strSavePath As String) As Boolean

        Dim objMsg As New CommonMsg

        strSavePath = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelSavePath")

        ' Only equality with "" is tested, so a value made only of spaces counts as success and is
        ' returned as it is.
        If strSavePath = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel請求書保存パス(ExcelSavePath)", "", "", "", "")
            GetExcelSavePath = False
        Else
            GetExcelSavePath = True
        End If

    End Function

    '=========================================================
    'Excel宛名保存パス取得
    '
    '機能       : Excel宛名保存パス取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel宛名保存パスの取得を行う
    '---------------------------------------------------------
    '作成日     : 2015/08/25
    '=========================================================
    Public Function GetExcelSaveAtenaPath(ByRef strSavePath As String) As Boolean

        Dim objMsg As New CommonMsg

        strSavePath = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelSaveAtenaPath")

        ' A missing ExcelSaveAtenaPath key fails here in the same way as an empty one, because the
        ' Nothing from Get compares equal to "".
        If strSavePath = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel宛名保存パス(ExcelSaveAtenaPath)", "", "", "", "")
            GetExcelSaveAtenaPath = False
        Else
            GetExcelSaveAtenaPath = True
        End If

    End Function
    '=========================================================
    'Excel送金保存パス取得
    '
    '機能       : Excel送金保存パス取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel送金保存パスの取得を行う
    '---------------------------------------------------------
    '作成日     : 2016/10/03
    '=========================================================
    Public Function GetExcelSaveSokinPath(ByRef strSavePath As String) As Boolean

        Dim objMsg As New CommonMsg

        strSavePath = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelSaveSokinPath")

        ' The check is on the raw value, so a folder that does not exist still returns True.
        ' Whether the path exists is left to the code that saves the file.
        If strSavePath = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel送金保存パス(ExcelSaveSokinPath)", "", "", "", "")
            GetExcelSaveSokinPath = False
        Else
            GetExcelSaveSokinPath = True
        End If

    End Function
    '=========================================================
    'Excel契約更新案内保存パス取得
    '
    '機能       : Excel契約更新案内保存パス取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel契約更新案内保存パスの取得を行う
    '---------------------------------------------------------
    '作成日     : 2018/06/16
    '=========================================================
    Public Function GetExcelSaveKoshinPath(ByRef strSavePath As String) As Boolean

        Dim objMsg As New CommonMsg

        strSavePath = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelSaveKoshinPath")

        ' The returned text is not changed, so any trailing separator in the setting is kept
        ' exactly as it was configured.
        If strSavePath = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel契約更新案内保存パス(ExcelSaveKoshinPath)", "", "", "", "")
            GetExcelSaveKoshinPath = False
        Else
            GetExcelSaveKoshinPath = True
        End If

    End Function
    '=========================================================
    'Excel口座振込請求書ファイル名取得
    '
    '機能       : Excel口座振込請求書ファイル名取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel口座振込請求書ファイル名の取得を行う
    '---------------------------------------------------------
    '作成日     : 2015/05/28
    '=========================================================
    Public Function GetExcelRepNamePay(ByRef strFileName As String) As Boolean

        Dim objMsg As New CommonMsg

        strFileName = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelRepNamePay")

        ' A file name is returned as configured and is not passed through FileNamePart, so it must
        ' already be valid.
        If strFileName = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel口座振込請求書ファイル名(ExcelRepNamePay)", "", "", "", "")
            GetExcelRepNamePay = False
        Else
            GetExcelRepNamePay = True
        End If

    End Function

    '=========================================================
    'Excel口座振替請求書ファイル名取得
    '
    '機能       : Excel口座振替請求書ファイル名取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel口座振替請求書ファイル名の取得を行う
    '---------------------------------------------------------
    '作成日     : 2015/05/28
    '=========================================================
    Public Function GetExcelRepNameTransfer(ByRef strFileName As String) As Boolean

        Dim objMsg As New CommonMsg

        strFileName = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelRepNameTransfer")

        ' This follows the same check-and-report pattern as the path getters, under the key
        ' ExcelRepNameTransfer.
        If strFileName = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel口座振替請求書ファイル名(ExcelRepNameTransfer)", "", "", "", "")
            GetExcelRepNameTransfer = False
        Else
            GetExcelRepNameTransfer = True
        End If

    End Function
    '=========================================================
    'Excel送金先物件別年間送金一覧ファイル名取得
    '
    '機能       : Excel送金先物件別年間送金一覧ファイル名取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel送金先物件別年間送金一覧ファイル名の取得を行う
    '---------------------------------------------------------
    '作成日     : 2016/10/03
    '=========================================================
    Public Function GetExcelRepNameSokin(ByRef strFileName As String) As Boolean

        Dim objMsg As New CommonMsg

        strFileName = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelRepNameSokin")

        ' A missing or empty ExcelRepNameSokin setting shows E0108 and returns False.
        If strFileName = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel送金先物件別年間送金一覧ファイル名(ExcelRepNameSokin)", "", "", "", "")
            GetExcelRepNameSokin = False
        Else
            GetExcelRepNameSokin = True
        End If

    End Function
    '=========================================================
    'Excel契約更新のご案内ファイル名取得
    '
    '機能       : Excel契約更新のご案内ファイル名取得を行う
    '
    '戻り値     : True  - 取得成功
    '           : False - 上記以外
    '
    '機能説明   : Excel契約更新のご案内ファイル名の取得を行う
    '---------------------------------------------------------
    '作成日     : 2018/06/16
    '=========================================================
    Public Function GetExcelRepNameKoshin(ByRef strFileName As String) As Boolean

        Dim objMsg As New CommonMsg

        strFileName = System.Configuration.ConfigurationManager.AppSettings.Get("ExcelRepNameKoshin")

        ' The message text for the failure is built from the label and the key ExcelRepNameKoshin.
        If strFileName = "" Then
            objMsg.DispMsg("E0108", "アプリケーション設定情報取得", "Excel契約更新のご案内ファイル名(ExcelRepNameKoshin)", "", "", "", "")
            GetExcelRepNameKoshin = False
        Else
            GetExcelRepNameKoshin = True
        End If

    End Function


    '=========================================================
    'REngeオブジェクト値セット
    '
    '機能       : REngeオブジェクト値セットを行う
    '引数       : Sheet As Excel.Worksheet セットを行うシート　
    '             cellName As String セットを行うセル位置
    '             value As Object セット値
    '
    '機能説明   : REngeオブジェクト値セットを行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function SetRengeValue(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal cellName As String, ByVal value As Object) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing

        objSheet = Sheet

            Try

                ' cellName is any reference that Worksheet.Range accepts, such as "B3" or "A1:C1".
                ' A bad reference throws and is reported in the Catch block.
                objRenge = objSheet.Range(cellName)

                ' The value is written as given, unlike SetCellValue, which writes its text.
                ' Assigning one value to a multi-cell range fills every cell in it.
                objRenge.Value = value

            Catch ex As Exception
                MsgBox(ex.Message)
                ' Exit Function still runs the Finally block, so the Range is released on the
                ' error path as well. The function returns without ever setting its result.
                Exit Function

            Finally

                ' objRenge may still be Nothing if Range threw. ReleaseCom ignores the error that
                ' this causes.
                ReleaseCom(objRenge)

            End Try

    End Function

    '=========================================================
    'Cellオブジェクト値セット
    '
    '機能       : Cellオブジェクト値セットを行う
    '引数       : Sheet As Excel.Worksheet セットを行うシート　
    '             
    '機能説明   : Cellオブジェクト値セットを行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function SetCellValue(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal lngRow As Long, ByVal lngCol As Long, ByVal value As Object) As Boolean

        Dim objCell As Excel.Range = Nothing
        Dim objCells As Excel.Range = Nothing

        Try

            ' Cells is taken into its own variable so that this intermediate COM object can be
            ' released too, not only the single cell.
            objCells = Sheet.Cells

            ' Row and column are 1-based, so (2, 3) is cell C2.
            objCell = objCells(lngRow, lngCol)

            ' ToString writes the text of the value. A Nothing value throws here and takes the
            ' Catch path.
            objCell.Value = value.ToString

            ' This is set only after the write succeeds, so any exception leaves the default False
            ' as the result.
            SetCellValue = True

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ' The single cell is released before the Cells collection it came from.
            ReleaseCom(objCell)
            ReleaseCom(objCells)

        End Try

    End Function

    '=========================================================
    '列の削除
    '
    '機能       : 列の削除を行う
    '引数       : Sheet As Excel.Worksheet 削除を行うシート　
    '             lngColFrom As Long 削除開始列 
    '             lngColTo As Long 削除終了列
    '
    '機能説明   : 列の削除を行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function DeleteColumns(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal lngColFrom As Long, ByVal lngColTo As Long) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing
        Dim objColFrom As Excel.Range = Nothing
        Dim objColTo As Excel.Range = Nothing

        objSheet = Sheet

        Try

            objColFrom = objSheet.Columns(lngColFrom)
            objColTo = objSheet.Columns(lngColTo)

            ' Range built from two whole columns covers every column between them, inclusive. For
            ' example, 3 and 5 cover C:E, and the order of the two columns makes no difference.
            objRenge = objSheet.Range(objColFrom, objColTo)

            ' Deleting shifts the columns to the right leftward. After deleting C:E, the old
            ' column F becomes C, so callers must adjust any column numbers they keep.
            objRenge.Delete()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ReleaseCom(objColFrom)
            ReleaseCom(objColTo)
            ReleaseCom(objRenge)

        End Try

    End Function

    '=========================================================
    'フォント色変更
    '
    '機能       : フォント色変更を行う
    '引数       : Sheet As Excel.Worksheet フォント色変更を行うシート　
    '             
    '機能説明   : フォント色変更を行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function SetFontColor(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal strColumns As String, ByVal strColor As String) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing

        objSheet = Sheet

        Try

            objRenge = objSheet.Range(strColumns)

            ' ColorIndex is an index into Excel's palette. Under Option Strict Off the string is
            ' converted to a number, so text that is not numeric throws and is reported.
            objRenge.Font.ColorIndex = strColor

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ReleaseCom(objRenge)

        End Try

    End Function

    '=========================================================
    '行の挿入
    '
    '機能       : 行の挿入を行う
    '引数       : Sheet As Excel.Worksheet 挿入を行うシート　
    '             lngRow As Long 挿入行 
    '
    '機能説明   : 行の挿入を行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function AddRows(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal lngRow As Long) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing

        objSheet = Sheet

        Try

            ' Rows(lngRow) is the whole row.
            objRenge = objSheet.Rows(lngRow)

            ' Insert adds a row above lngRow and pushes the existing rows down. For example, with
            ' lngRow = 5 the old row 5 becomes row 6.
            objRenge.Insert()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ReleaseCom(objRenge)

        End Try

    End Function

    '=========================================================
    '行の複写
    '
    '機能       : 行の複写を行う
    '引数       : Sheet As Excel.Worksheet 複写を行うシート　
    '             lngRow As Long 複写行 
    '
    '機能説明   : 行の複写を行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function CopyRows(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal lngRow As Long) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing

        objSheet = Sheet

        Try

            objRenge = objSheet.Rows(lngRow)

            ' Copy puts the row in Excel's copy mode. This is what makes the Insert that follows
            ' insert the copied cells instead of a blank row.
            objRenge.Copy()

            ' Inserting at the same row places the copy above the original, so the row appears
            ' twice. For example, with lngRow = 5 the copy is row 5 and the original moves to row
            ' 6.
            objRenge.Insert()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ReleaseCom(objRenge)

        End Try

    End Function

    '=========================================================
    '行の複写
    '
    '機能       : 行の複写を行う
    '引数       : Sheet As Excel.Worksheet 複写を行うシート　
    '             lngRow As Long 複写元行
    '             lngInsertRow As Long 挿入先行
    '
    '機能説明   : 行の複写を行う
    '---------------------------------------------------------
    '作成日     : 2021/06/11
    '=========================================================
    Public Function CopyPasteRows(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal lngRow As Long, ByVal lngInsertRow As Long) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing
        Dim objInsertRenge As Excel.Range = Nothing

        objSheet = Sheet

        Try

            objRenge = objSheet.Rows(lngRow)

            ' The row is held by Copy until the Insert below, so nothing that clears the copy mode
            ' may run between the two calls.
            objRenge.Copy()

            objInsertRenge = objSheet.Rows(lngInsertRow)

            ' The copied row goes in above lngInsertRow. For example, copying row 3 with
            ' lngInsertRow = 10 puts the copy at row 10 and moves the old row 10 to 11. If
            ' lngInsertRow is not greater than lngRow, the source row itself moves down by one.
            objInsertRenge.Insert()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ReleaseCom(objRenge)
            ReleaseCom(objInsertRenge)

        End Try

    End Function

    '=========================================================
    '行の削除
    '
    '機能       : 行の削除を行う
    '引数       : Sheet As Excel.Worksheet 削除を行うシート　
    '             lngRowFrom As Long 削除開始行 
    '             lngRowTo As Long 削除終了行
    '
    '機能説明   : 行の削除を行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Function DeleteRows(ByVal Sheet As Microsoft.Office.Interop.Excel.Worksheet, ByVal lngRowFrom As Long, ByVal lngRowTo As Long) As Boolean

        Dim objSheet As Excel.Worksheet
        Dim objRenge As Excel.Range = Nothing
        Dim objRowFrom As Excel.Range = Nothing
        Dim objRowTo As Excel.Range = Nothing

        objSheet = Sheet

        Try

            objRowFrom = objSheet.Rows(lngRowFrom)
            objRowTo = objSheet.Rows(lngRowTo)

            ' The range covers every row from lngRowFrom to lngRowTo, inclusive.
            objRenge = objSheet.Range(objRowFrom, objRowTo)

            ' Rows below the deleted block move up. For example, deleting rows 4 to 6 removes
            ' three rows, and the old row 7 becomes row 4.
            objRenge.Delete()

        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Function

        Finally

            ReleaseCom(objRowFrom)
            ReleaseCom(objRowTo)
            ReleaseCom(objRenge)

        End Try

    End Function

    '=========================================================
    'リリースオブジェクト
    '
    '機能       : リリースオブジェクトを行う
    '引数       : Com オブジェクト
    '
    '戻り値     : None
    '
    '機能説明   : リリースオブジェクトを行う
    '---------------------------------------------------------
    '作成日     : 2014/02/21
    '=========================================================
    Public Sub ReleaseCom(ByRef o As Object)
        Try
            ' ReleaseComObject lowers the runtime's reference count on the COM object, so Excel
            ' can let it go without waiting for garbage collection.
            ReleaseComObject(o)
        Catch
        Finally
            ' The argument is ByRef, so the caller's variable is set to Nothing. This runs even
            ' when the release throws, for example for a variable that is still Nothing because an
            ' earlier step failed, and that exception is ignored.
            o = Nothing
        End Try

    End Sub

End Class

' Drives Excel through late-bound COM to fill a workbook created from a template and then save,
' print, preview or show it. ExcelStart must run first. It creates the Excel instance, adds a book
' from the template, picks the first visible sheet into objSheet, and notes the process ID that
' appeared at start-up. Callers then work through the public objApp, objBook and objSheet fields.
' ExcelEnd finishes by saving, optionally showing, previewing or printing, and releasing the COM
' references through ReleaseComObject. When Excel is quit, a process with the noted ID and no
' window title is killed.
Option Explicit On

Imports System.Runtime.InteropServices


Public Class ExcelClass
    'エクセル用API宣言
    Declare Auto Function FindWindow Lib "user32.dll" (<MarshalAs(UnmanagedType.LPTStr)> ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr
    Declare Function SetForegroundWindow Lib "user32.dll" (ByVal hWnd As IntPtr) As Boolean

    Public objApp As Object         'エクセルオブジェクト
    Public objBook As Object        'ブックオブジェクト
    Public objBooks As Object       'ブックコレクションオブジェクト
    Public objSheets As Object      'シートコレクションオブジェクト
    Public objSheet As Object       'シートオブジェクト
    Private intProcessId As Integer 'ExcelStartで起動したExcelのプロセスID


    ''' <summary>指定したタイトルを持つウィンドウをアクティブにする</summary>
    ''' <param name="strTitle">アプリケーションのタイトル</param>
    ''' <returns>True : 成功 / False : 失敗</returns>
    Public Function ActivateWindow(ByVal strTitle As String) As Boolean
        Dim wndHandle As IntPtr
        ' The title must match exactly. The function returns False if no window has that title, or
        ' if SetForegroundWindow does not succeed.
        wndHandle = FindWindow(Nothing, strTitle)
        If Not wndHandle.Equals(IntPtr.Zero) Then
            If SetForegroundWindow(wndHandle) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>Excel起動</summary>
    Public Sub ExcelStart(ByVal strPath As String, Optional ByVal bolVisible As Boolean = False)
        Dim i As Integer            'カウンタ
        ' IDs of the Excel processes running before CreateObject. The difference afterwards
        ' identifies the instance started here. If no ID is new, FirstOrDefault yields 0, and the
        ' kill loops in ExcelEnd then match no process.
        Dim arrProcessId() As Integer = System.Diagnostics.Process.GetProcessesByName("Excel").Select(Function(p) p.Id).ToArray()
        objApp = CreateObject("Excel.Application")
        '起動前になかったExcelのプロセスを、このクラスが起動したものとする
        intProcessId = System.Diagnostics.Process.GetProcessesByName("Excel").Select(Function(p) p.Id).Except(arrProcessId).FirstOrDefault()
        objBooks = objApp.Workbooks
        ' Workbooks.Add with a path creates a new, unsaved workbook based on the template, so the
        ' template file itself is not written. If it fails, Excel is quit before the error goes on.
        Try
            objBook = objBooks.Add(strPath)
        Catch ex As Exception
            ReleaseComObject(objBooks)
            objApp.Quit()
            ReleaseComObject(objApp)
            ' Throw without an argument keeps the original stack trace.
            Throw
        End Try
        objSheets = objBook.Worksheets
        ' objSheet is left Nothing if every sheet is hidden. SaveAs, PrintPreview and PrintOut in
        ' ExcelEnd all go through objSheet.
        For i = 1 To objSheets.Count                'シート数に基づき
            ' ReleaseComObject clears objSheet by reference, so each hidden sheet is released
            ' before the next one is fetched. The loop stops while still holding the first visible
            ' sheet.
            objSheet = objSheets(i)
            If objSheet.Visible = True Then Exit For '表示されている最初のシートを規定値とする
            ReleaseComObject(objSheet)
        Next
        ' Excel stays hidden by default while the caller fills the sheet.
        objApp.Visible = bolVisible
    End Sub

    ''' <summary>Excel終了</summary>
    ''' <param name="strSavePath">保存パス(単なるプレビューを行う場合には空ないし名前だけ指定)</param>
    ''' <param name="strFileName">保存ファイル名</param>
    ''' <param name="bolFileOpen">ファイル保存後開く場合</param>
    ''' <param name="bolPreview">印刷プレビューを行う場合</param>
    Public Sub ExcelEnd(ByVal strSavePath As String, ByVal strFileName As String, Optional ByVal bolFileOpen As Boolean = False, Optional ByVal bolPreview As Boolean = False, Optional ByVal bolPrint As Boolean = False)
        ' A blank or all-space path skips saving; this is the preview-only case. Alerts are off so
        ' an existing file is overwritten without a prompt. For example, "C:\Out" and "a.xlsx"
        ' save to "C:\Out\a.xlsx". If saving fails, Excel is closed before the error goes on.
        If Trim(strSavePath) <> "" Then
            objApp.DisplayAlerts = False
            Try
                objSheet.SaveAs(strSavePath & "\" & strFileName)
            Catch ex As Exception
                objApp.DisplayAlerts = True
                ' With an empty path, the recursive call takes the close branch: it closes the
                ' book without saving, quits Excel and kills the leftover process, and then the
                ' save error is rethrown.
                ExcelEnd("", "", False, False, False)
                Throw
            End Try
            objApp.DisplayAlerts = True
        End If

        ' To show the file, Excel is made visible and left running for the user, unless bolPreview
        ' is also set.
        If bolFileOpen = True Then
            ' Setting CutCopyMode to False cancels any pending copy marquee before Excel is handed
            ' over or closed.
            objApp.CutCopyMode = False
            objApp.Visible = True
            ' For Excel version 12.0, the window title may carry a trial mark and, for non-.xlsx
            ' files, a compatibility-mode suffix, so both title forms are tried. Other versions
            ' try only the plain title. Activation failures are ignored.
            If CStr(objApp.Version()) = "12.0" Then
                If InStr(strFileName, ".xlsx") <> 0 Then
                    If ActivateWindow("Microsoft Excel - " & strFileName) = False Then
                        ActivateWindow("Microsoft Excel (試用版) - " & strFileName)
                    End If
                Else
                    If ActivateWindow("Microsoft Excel - " & strFileName & "  [互換モード]") = False Then
                        ActivateWindow("Microsoft Excel (試用版) - " & strFileName & "  [互換モード]")
                    End If
                End If
            Else
                ActivateWindow("Microsoft Excel - " & strFileName)
            End If

            If bolPreview = True Then
                ' After the preview, the book is closed without saving and Excel is quit, with the
                ' same leftover-process kill as the non-open branch.
                objSheet.PrintPreview()
                ReleaseComObject(objSheet)
                ReleaseComObject(objSheets)
                objBook.Close(False)
                ReleaseComObject(objBook)
                ReleaseComObject(objBooks)
                objApp.Quit()

                ReleaseComObject(objApp)
                System.GC.Collect()

                '上記の措置にて、エクセルのプロセスが終了できない場合に備えて
                Dim p As System.Diagnostics.Process
                'コレクションに含まれるプロセスをすべて取得する
                For Each p In System.Diagnostics.Process.GetProcessesByName("Excel")
                    'このクラスが起動したExcelで、ウィンドウがないか調べる
                    If p.Id = intProcessId And Trim(p.MainWindowTitle) = "" Then
                        'Windowがない場合は終了させる
                        p.Kill()
                        System.Threading.Thread.Sleep(500)
                    End If
                Next

            Else
                ' For Excel version 9.0 on OS version 5.0, the application reference stays in
                ' objApp unreleased; otherwise it is released too. Neither case calls Close or
                ' Quit, so the book stays open.
                If CStr(objApp.Version()) = "9.0" And System.Environment.OSVersion.Version.Major = 5 And System.Environment.OSVersion.Version.Minor = 0 Then
                    ReleaseComObject(objSheet)
                    ReleaseComObject(objSheets)
                    ReleaseComObject(objBook)
                    ReleaseComObject(objBooks)
                    System.GC.Collect()
                Else
                    ReleaseComObject(objSheet)
                    ReleaseComObject(objSheets)
                    ReleaseComObject(objBook)
                    ReleaseComObject(objBooks)
                    ReleaseComObject(objApp)
                    System.GC.Collect()
                End If
            End If

        Else
            ' When the file is not opened, the book is optionally printed, closed without saving,
            ' and Excel is quit.
            objApp.CutCopyMode = False
            If bolPrint = True Then objSheet.PrintOut()
            ReleaseComObject(objSheet)
            ReleaseComObject(objSheets)
            objBook.Close(False)
            ReleaseComObject(objBook)
            ReleaseComObject(objBooks)
            objApp.Quit()

            ReleaseComObject(objApp)
            System.GC.Collect()

            '上記の措置にて、エクセルのプロセスが終了できない場合に備えて
            Dim p As System.Diagnostics.Process
            'コレクションに含まれるプロセスをすべて取得する
            For Each p In System.Diagnostics.Process.GetProcessesByName("Excel")

                'このクラスが起動したExcelで、ウィンドウがないか調べる
                If p.Id = intProcessId And Trim(p.MainWindowTitle) = "" Then
                    'Windowがない場合は終了させる
                    p.Kill()
                    System.Threading.Thread.Sleep(500)
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' T is constrained to a class so that the ByRef argument can be reset to Nothing for the
    ''' caller. With force, FinalReleaseComObject drops every reference the runtime wrapper holds;
    ''' otherwise the count is decremented once. An object that is not a COM object is only cleared.
    ''' </summary>
    Public Sub ReleaseComObject(Of T As Class)(ByRef objCom As T, Optional ByVal force As Boolean = False)
        Dim i As Integer
        If objCom Is Nothing Then Exit Sub
        Try
            If System.Runtime.InteropServices.Marshal.IsComObject(objCom) Then
                If force Then
                    System.Runtime.InteropServices.Marshal.FinalReleaseComObject(objCom)
                Else
                    i = System.Runtime.InteropServices.Marshal.ReleaseComObject(objCom)
                End If
            End If
        Finally
            ' This runs even if the release throws, so the caller's variable is Nothing
            ' afterwards.
            objCom = Nothing
        End Try
    End Sub
End Class

Imports Microsoft.Office.Interop
Imports SubSystems.TE

Public Class clsTMerge

    ''' <summary>
    ''' Raises MergeData for each field, which toc_MergeData handles. It is set by ParentForm or
    ''' ParentForm2, so one of them must be assigned before StartMerge or StartMerge2.
    ''' </summary>
    Private WithEvents toc As SubSystems.TE.Tern
    ''' <summary>
    ''' Supplies the template control, the spreadsheet path and the tree whose selected node fills
    ''' NODENAME.
    ''' </summary>
    Private m_ParentForm As QAProduct.frmMain
    ''' <summary>
    ''' Only one application and workbook pair is in use at a time. ExApp and WB are used when
    ''' excelVersion is above 1, and _exApp9 and _wb9 when it is 1. StartMerge or StartMerge2 opens
    ''' and releases them, and GetMergeData reads cells from them in between.
    ''' </summary>
    Private ExApp As Excel.Application
    Private WB As Excel.Workbook
    Private _exApp9 As Old.Excel9.Interop.Application
    Private _wb9 As Old.Excel9.Interop.Workbook

    ''' <summary>
    ''' Maps a generated GUID string to the chart merge field it stands for, e.g. a GUID to
    ''' "Data![Book1.xls]Data Chart 1". It is created anew on every merge.
    ''' </summary>
    Private ChartCol As Dictionary(Of String, String)
    ''' <summary>
    ''' Template path that StartMerge reads unless IsInsSampleTx is True, so it must be set before
    ''' that call.
    ''' </summary>
    Private m_TempMRTFFilePath As String
    Private m_RTFNodeID As Integer

    ''' <summary>
    ''' Taken from the form's MdiParent; GetMergeData reads the activation edition from it.
    ''' </summary>
    Private m_MDIParent1Form As MDIParent1

    Public WriteOnly Property TempMRTFFilePath() As String
        Set(ByVal value As String)
            m_TempMRTFFilePath = value
        End Set
    End Property
    ''' <summary>
    ''' Binds the merge to the form's MTern control. DirectCast throws if the form's MdiParent is
    ''' some other type.
    ''' </summary>
    Public WriteOnly Property ParentForm() As frmMain
        Set(ByVal Value As frmMain)
            m_ParentForm = Value
            toc = m_ParentForm.MTern
            m_MDIParent1Form = DirectCast(m_ParentForm.MdiParent, MDIParent1)
        End Set
    End Property
    ''' <summary>
    ''' Works like ParentForm but binds the merge to the form's TempTern control.
    ''' </summary>
    Public WriteOnly Property ParentForm2() As frmMain
        Set(ByVal Value As frmMain)
            m_ParentForm = Value
            toc = m_ParentForm.TempTern
            m_MDIParent1Form = DirectCast(m_ParentForm.MdiParent, MDIParent1)
        End Set
    End Property
    ''' <summary>
    ''' Opens the spreadsheet, merges all fields, then swaps chart keys for pictures. The workbook
    ''' must be open before the merge because GetMergeData reads cells from it, and it must still be
    ''' open during AddChartsToToc because the charts are copied from it.
    ''' </summary>
    Public Sub StartMerge(Optional ByVal RTFNodeID As Integer = 0, Optional ByVal IsInsSampleTx As Boolean = False)
        Try
            m_RTFNodeID = RTFNodeID
            If IsInsSampleTx = False Then
                m_ParentForm.MTern.ReadTerFile(m_TempMRTFFilePath)
            End If


            ' Version 1 drives Excel through the older interop. Any higher value uses the current
            ' interop, and 3 also turns off file validation before opening. Other values open no
            ' workbook.
            If excelVersion = 1 Then
                _exApp9 = New Old.Excel9.Interop.Application
                _wb9 = _exApp9.Workbooks.Open(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, False)
            ElseIf excelVersion > 1 Then
                ExApp = New Excel.Application
                If excelVersion = 3 Then ExApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
                WB = ExApp.Workbooks.Open(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, False)
            End If

            'Add fields
            ChartCol = New Dictionary(Of String, String)
            ' ChartCol must exist before this call because the MergeData handler adds a key to it
            ' for every chart field.
            toc.TerMergeFields("MergeFields", "MergeData", True)

            ' Charts are placed only after the merge, because the merged text is what holds the
            ' GUID keys to search for.
            If excelVersion = 1 Then
                AddChartsToToc(_wb9)
                _wb9.Close(False)
                _wb9 = Nothing
            ElseIf excelVersion > 1 Then
                AddChartsToToc(WB)
                WB.Close(False)
                WB = Nothing
            End If

            toc.DeselectTerText(True)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in clsTMerge.StartMerge", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            toc.TerSetModify(False)

        Finally

            ' On success the workbook is already closed and set to Nothing, so this block only
            ' quits Excel. After an exception it also closes the workbook unsaved, so Excel is
            ' quit on every path.
            If excelVersion = 1 Then
                If Not (_wb9 Is Nothing) Then
                    _wb9.Close(False)
                    _wb9 = Nothing
                End If
                If Not (_exApp9 Is Nothing) Then
                    _exApp9.Quit()
                    _exApp9 = Nothing
                End If
            ElseIf excelVersion > 1 Then
                If Not (WB Is Nothing) Then
                    WB.Close(False)
                    WB = Nothing
                End If
                If Not (ExApp Is Nothing) Then
                    ExApp.Quit()
                    ExApp = Nothing
                End If
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Runs the same sequence as StartMerge but never loads a template; it merges whatever document
    ''' toc already holds.
    ''' </summary>
    Public Sub StartMerge2(Optional ByVal RTFNodeID As Integer = 0)
        Try
            m_RTFNodeID = RTFNodeID

            If excelVersion = 1 Then
                _exApp9 = New Old.Excel9.Interop.Application
                _wb9 = _exApp9.Workbooks.Open(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, False)
            ElseIf excelVersion > 1 Then
                ExApp = New Excel.Application
                If excelVersion = 3 Then ExApp.FileValidation = Microsoft.Office.Core.MsoFileValidationMode.msoFileValidationSkip
                WB = ExApp.Workbooks.Open(m_ParentForm.IMDFileInst.WorkSheetInst.SpreadsheetFilePath, False)
            End If

            'Add fields
            ChartCol = New Dictionary(Of String, String)
            toc.TerMergeFields("MergeFields", "MergeData", True)

            If excelVersion = 1 Then
                AddChartsToToc(_wb9)
            ElseIf excelVersion > 1 Then
                AddChartsToToc(WB)
            End If

            If excelVersion = 1 Then
                _wb9.Close(False)
                _wb9 = Nothing
            ElseIf excelVersion > 1 Then
                WB.Close(False)
                WB = Nothing
            End If


            toc.DeselectTerText(True)

        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error in clsTMerge.StartMerge", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            toc.TerSetModify(False)

        Finally


            If excelVersion = 1 Then
                If Not (_wb9 Is Nothing) Then
                    _wb9.Close(False)
                    _wb9 = Nothing
                End If
                If Not (_exApp9 Is Nothing) Then
                    _exApp9.Quit()
                    _exApp9 = Nothing
                End If
            ElseIf excelVersion > 1 Then
                If Not (WB Is Nothing) Then
                    WB.Close(False)
                    WB = Nothing
                End If
                If Not (ExApp Is Nothing) Then
                    ExApp.Quit()
                    ExApp = Nothing
                End If
            End If

        End Try

    End Sub
    ''' <summary>
    ''' For each chart key recorded during the merge, finds the key text in the document, removes
    ''' it, copies the matching chart from the workbook and pastes it. A failure on one key shows a
    ''' message and skips all remaining keys.
    ''' </summary>
    Private Sub AddChartsToToc(ByVal WB As Excel.Workbook)

        Dim Placeholder As String = String.Empty
        Dim ChartName, WorkSheetName As String
        Dim searchResult As Integer
        Dim Key As String

        Try
            For Each Key In ChartCol.Keys
                ' Searching starts from the previous hit; for the first key searchResult is 0. A
                ' result above -1 is the position where the key was found.
                searchResult = toc.TerSearchReplace2(Key, "", 35, searchResult, 0)
                If searchResult > -1 Then
                    ' Replaces the span from the hit through its last character (hit + key length
                    ' - 1) with the empty Placeholder, which deletes the GUID text.
                    toc.TerSearchReplace2("", Placeholder, TerConst.TER_REPL_REPLACE, searchResult, searchResult + Key.Length - 1)
                    ChartName = ChartCol.Item(Key)
                    ' Every stored chart field contains a "!", because toc_MergeData passes only
                    ' such names on. Example: "Data![Book1.xls]Data Chart 1" gives sheet "Data".
                    ' The text after "]" is "Data Chart 1", and removing "Data" and trimming
                    ' leaves the chart name "Chart 1".
                    WorkSheetName = Left(ChartName, InStr(ChartName, "!") - 1)
                    ChartName = Right(ChartName, Len(ChartName) - InStr(ChartName, "]"))
                    ChartName = Trim(Replace(ChartName, WorkSheetName, ""))
                    GetChartOnClipboard(WB, WorkSheetName, ChartName)

                    toc.TerCommand(630) 'Paste special format as meta file picture
                    ' The clipboard is cleared so that each key's paste uses only what its own
                    ' copy put there.
                    My.Computer.Clipboard.Clear()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddChartsToToc", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' Works like the overload above, using the older Excel interop types.
    ''' </summary>
    Private Sub AddChartsToToc(ByVal wb9 As Old.Excel9.Interop.Workbook)

        Dim Placeholder As String = String.Empty
        Dim ChartName, WorkSheetName As String
        Dim searchResult As Integer
        Dim Key As String

        Try
            For Each Key In ChartCol.Keys
                searchResult = toc.TerSearchReplace2(Key, "", 35, searchResult, 0)
                If searchResult > -1 Then
                    toc.TerSearchReplace2("", Placeholder, TerConst.TER_REPL_REPLACE, searchResult, searchResult + Key.Length - 1)
                    ChartName = ChartCol.Item(Key)
                    WorkSheetName = Left(ChartName, InStr(ChartName, "!") - 1)
                    ChartName = Right(ChartName, Len(ChartName) - InStr(ChartName, "]"))
                    ChartName = Trim(Replace(ChartName, WorkSheetName, ""))
                    GetChartOnClipboard(wb9, WorkSheetName, ChartName)
                    toc.TerCommand(630) 'Paste special format as meta file picture
                    My.Computer.Clipboard.Clear()
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in AddChartsToToc", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    ''' <summary>
    ''' Puts a picture of the named chart object on the clipboard as it appears on screen. If the
    ''' sheet or chart is not found, the text "NoGraph" goes on the clipboard instead, so the
    ''' following paste inserts that word; ChartName is also set to it.
    ''' </summary>
    Private Sub GetChartOnClipboard(ByVal WB As Excel.Workbook, ByVal WorkSheetName As String, ByRef ChartName As String)
        Try
            Dim Wks As Excel.Worksheet
            Dim Cht As Excel.ChartObject

            Wks = WB.Worksheets.Item(WorkSheetName)
            Cht = Wks.ChartObjects(ChartName)

            Cht.CopyPicture(Microsoft.Office.Interop.Excel.XlPictureAppearance.xlScreen, Microsoft.Office.Interop.Excel.XlCopyPictureFormat.xlPicture)
        Catch ex As Exception
            ChartName = "NoGraph"
            My.Computer.Clipboard.SetText(ChartName)
        End Try
    End Sub
    Private Sub GetChartOnClipboard(ByVal wb9 As Old.Excel9.Interop.Workbook, ByVal WorkSheetName As String, ByRef ChartName As String)
        Try
            Dim Wks As Old.Excel9.Interop.Worksheet
            Dim Cht As Old.Excel9.Interop.ChartObject

            Wks = wb9.Worksheets.Item(WorkSheetName)
            Cht = Wks.ChartObjects(ChartName)

            Cht.CopyPicture(Old.Excel9.Interop.XlPictureAppearance.xlScreen, Old.Excel9.Interop.XlCopyPictureFormat.xlPicture)
        Catch ex As Exception
            ChartName = "NoGraph"
            My.Computer.Clipboard.SetText(ChartName)
        End Try
    End Sub
    ''' <summary>
    ''' Answers each field request from toc. Only names with exactly one "!", such as "Sheet1!B2",
    ''' are looked up; every other name and every exception yields "NoData". It always returns True.
    ''' </summary>
    Private Function toc_MergeData(ByVal Sender As System.Object, ByVal name As String, ByRef data As String) As Boolean Handles toc.MergeData
        Try
            Dim Graph As Boolean
            data = ""
            If CountOccurencies(name, "!") = 1 Then
                data = GetMergeData(name, Graph)
                toc_MergeData = True
            Else
                data = "NoData"
                toc_MergeData = True
            End If
        Catch ex As Exception
            data = "NoData"
            toc_MergeData = True
        End Try
    End Function
    ''' <summary>
    ''' Each match gains one "*", so the growth in length equals the number of matches. For example,
    ''' "Sheet1!B2" becomes "Sheet1!*B2", and 10 - 9 = 1.
    ''' </summary>
    Private Function CountOccurencies(ByVal source As String, ByVal search As String) As Integer
        CountOccurencies = Len(Replace(source, search, search & "*", 1, -1, CompareMethod.Binary)) - Len(source)
    End Function
    ''' <summary>
    ''' Resolves a "Table!Column" field. A chart field returns a new GUID key recorded in ChartCol
    ''' and sets IsChartOrRTF. Other fields read a details table or a worksheet cell, and any
    ''' exception gives "NoData".
    ''' </summary>
    Public Function GetMergeData(ByVal sMergeField As String, ByRef IsChartOrRTF As Boolean) As String
        Dim drClientInfo As System.Data.DataRow
        Dim sColumnName As String
        Dim sKey As String
        Dim sTableName As String

        Try
            'check if it is a chart
            If InStr(sMergeField, ".xls]") > 0 Then
                ' The returned GUID is what the merge writes into the document, and AddChartsToToc
                ' later finds it by this key.
                sKey = Guid.NewGuid().ToString()  'create unique identifier
                ChartCol.Add(sKey, sMergeField)
                'Return key
                IsChartOrRTF = True
                GetMergeData = sKey
                Exit Function
            End If

            ' For example, "Sheet1!B2" splits into table "Sheet1" and column "B2".
            sTableName = Left(sMergeField, InStr(sMergeField, "!") - 1)
            sColumnName = Right(sMergeField, Len(sMergeField) - InStr(sMergeField, "!"))

            ' Converts an R1C1 reference to A1 form. For "R5C3" the key becomes "3", which gives
            ' the letter "C". Prefixing that letter to "5C3" yields "C5C3", and cutting at the
            ' next "C" after the column letters leaves "C5".
            If sColumnName Like "R*C*" Then
                sKey = Right(sColumnName, Len(sColumnName) - InStr(sColumnName, "C"))
                sColumnName = ColumnToLetters(Val(sKey)) & Right(sColumnName, Len(sColumnName) - 1)
                sColumnName = Left(sColumnName, InStr(Len(ColumnToLetters(Val(sKey))) + 1, sColumnName, "C") - 1)
            End If
            IsChartOrRTF = False


            ' Table names are compared without regard to case.
            Select Case sTableName.ToUpper

                ' Assigns no value here; only the TDATE and NODENAME checks below can fill the
                ' result.
                Case "NONTABLE"

                ' A missing row 0 or an unknown column throws, and the outer handler then returns
                ' "NoData".
                Case "CLIENTDETAILS", "COMPANYDETAILS", "CONSULTANTDETAILS"  ' Subsystems Client Infomation
                    ' Both branches pick the same tables and differ only in where the edition is
                    ' read. With IsNewPiracy set, editions 2 or 3 come from the activation info;
                    ' otherwise Consultant or ConsultantAuthor come from MyAppInfo. In those
                    ' editions client and company details come from IMDClientDetailsDtTable, and
                    ' consultant details from GINIConsultantDetailsDtTable.
                    If IsNewPiracy = True Then
                        If (m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = 2 _
                            Or m_MDIParent1Form.ActivationInst.MyProdInfo.CurProdEdition = 3) Then

                            If sTableName.ToUpper = "CLIENTDETAILS" Or sTableName.ToUpper = "COMPANYDETAILS" Then
                                drClientInfo = IMDClientDetailsDtTable.Rows(0)
                                GetMergeData = drClientInfo.Item(sColumnName)
                            ElseIf sTableName.ToUpper = "CONSULTANTDETAILS" Then
                                drClientInfo = GINIConsultantDetailsDtTable.Rows(0)
                                GetMergeData = drClientInfo.Item(sColumnName)
                            Else
                                GetMergeData = "NoData"
                            End If
                        ElseIf (sTableName.ToUpper = "COMPANYDETAILS") Or (sTableName.ToUpper = "CLIENTDETAILS") Then
                            drClientInfo = GINICompanyDetailsDtTable.Rows(0)
                            GetMergeData = drClientInfo.Item(sColumnName)
                        Else
                            GetMergeData = "NoData"
                        End If
                    Else
                        If (MyAppInfo.CurProdEdition = ProductEdition.Consultant _
                        Or MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor) Then

                            If sTableName.ToUpper = "CLIENTDETAILS" Or sTableName.ToUpper = "COMPANYDETAILS" Then
                                drClientInfo = IMDClientDetailsDtTable.Rows(0)
                                GetMergeData = drClientInfo.Item(sColumnName)
                            ElseIf sTableName.ToUpper = "CONSULTANTDETAILS" Then
                                drClientInfo = GINIConsultantDetailsDtTable.Rows(0)
                                GetMergeData = drClientInfo.Item(sColumnName)
                            Else
                                GetMergeData = "NoData"
                            End If
                        ElseIf (sTableName.ToUpper = "COMPANYDETAILS") Or (sTableName.ToUpper = "CLIENTDETAILS") Then
                            drClientInfo = GINICompanyDetailsDtTable.Rows(0)
                            GetMergeData = drClientInfo.Item(sColumnName)
                        Else
                            GetMergeData = "NoData"
                        End If
                    End If
                ' Any other table name is treated as a worksheet name and the column as an A1
                ' range. Text returns the cell as Excel displays it, so number formats are kept. A
                ' missing sheet or a bad range gives "NoData".
                Case Else

                    Try
                        If excelVersion = 1 Then
                            Dim Wks As Old.Excel9.Interop.Worksheet = _wb9.Worksheets.Item(sTableName)
                            GetMergeData = Wks.Range(sColumnName).Text
                        ElseIf excelVersion > 1 Then
                            Dim Wks As Excel.Worksheet = WB.Worksheets.Item(sTableName)
                            GetMergeData = Wks.Range(sColumnName).Text
                        End If
                    Catch ex As Exception
                        GetMergeData = "NoData"
                    End Try

            End Select

            ' These column names replace any value found above, whatever the table; e.g.
            ' "NonTable!TDATE" gives today's date in long form.
            Select Case sColumnName.ToUpper
                Case "TDATE"
                    GetMergeData = Now.Date.ToLongDateString()
                Case "NODENAME"

                    If Not (m_ParentForm.TreeControl1.SelectedNode Is Nothing) Then
                        GetMergeData = m_ParentForm.TreeControl1.SelectedNode.Text
                    Else
                        GetMergeData = "NoData"
                    End If
            End Select

        Catch ex As Exception
            GetMergeData = "NoData"
        End Try

    End Function
    ''' <summary>
    ''' Turns a 1-based column number into letters. Numbers 1 to 26 map to "A" to "Z". Above that,
    ''' the first letter counts whole blocks of 26 and the second the remainder: for 28, 27 \ 26 = 1
    ''' gives "A" and 27 Mod 26 = 1 gives "B", so the result is "AB". Two letters reach up to 702,
    ''' which is "ZZ".
    ''' </summary>
    Private Function ColumnToLetters(ByVal iColumn As Integer) As String
        Dim sFirstPart As String
        Dim sSecondPart As String

        ' Zero, as Val returns for a non-numeric key, gives "@".
        If iColumn < 27 Then
            ColumnToLetters = Chr(64 + iColumn)
        Else
            sFirstPart = Chr(Int((iColumn - 1) \ 26) + 64)
            sSecondPart = Chr((iColumn - 1) Mod 26 + 65)
            ColumnToLetters = sFirstPart & sSecondPart
        End If
    End Function

End Class

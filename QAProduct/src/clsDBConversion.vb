''' <summary>
''' Reads rich-text items from DefaultRTFContent and writes question and answer text into
''' DefaultText and UserText, reporting progress through the wizard form. PopulateDBConvListView
''' must run before ConvertDB, because ConvertDB takes the list's first item as the table-creation
''' step and the other items' Tags as NodeIDs.
''' </summary>
Public Class clsDBConversion

#Region "Members"

    Private m_IMDFilePath As String
    Private m_DatabaseInst As clsDatabase
    ''' <summary>
    ''' Every public method except ConversionNeeded dereferences this form, so the DBConvWizardForm
    ''' property must be set before PopulateDBConvListView or ConvertDB is called.
    ''' </summary>
    Private m_DBConvWizardForm As frmDBConvWizard
    ''' <summary>
    ''' These three Terns are reused for every item, so SplitRTFToTempTerns clears their Data before
    ''' each use. Otherwise one item's text would leak into the next.
    ''' </summary>
    Private m_TempTern As SubSystems.TE.Tern
    Private m_QTern, m_ATern As SubSystems.TE.Tern

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Write-only setter that gives the class the wizard whose controls it drives.
    ''' </summary>
    Public WriteOnly Property DBConvWizardForm As frmDBConvWizard
        Set(value As frmDBConvWizard)
            m_DBConvWizardForm = value
        End Set
    End Property

    ''' <summary>
    ''' The Terns are created once here and shared by every call to SplitRTFToTempTerns.
    ''' </summary>
    Public Sub New(IMDFilePath As String)
        ' Initialize member variables
        m_IMDFilePath = IMDFilePath
        ' Instantiate Database
        m_DatabaseInst = New clsDatabase(m_IMDFilePath, String.Empty, String.Empty)

        ' Create instances of TERN
        m_QTern = New SubSystems.TE.Tern
        m_ATern = New SubSystems.TE.Tern
        m_TempTern = New SubSystems.TE.Tern
    End Sub

    ''' <summary>
    ''' CreateDBTables creates DefaultText, so once ConvertDB has run, this returns False for the
    ''' same file.
    ''' </summary>
    Public Function ConversionNeeded() As Boolean
        ' Check for the existence of a table called 'DefaultText'.
        ' If 'DefaultText' exists it is a Version 10.1 file; if not, return True to convert to version 10.1
        Return Not m_DatabaseInst.CheckIfTableExists("DefaultText")
    End Function

    ''' <summary>
    ''' Fills the wizard list with one "Creating tables" row, then one row per RTF child node,
    ''' grouped under their parent nodes. Errors are only shown in a message box, and the buttons
    ''' may stay disabled.
    ''' </summary>
    Public Sub PopulateDBConvListView()
        Try

            'populate ListView
            m_DBConvWizardForm.StartButton.Enabled = False
            m_DBConvWizardForm.CancelButton.Enabled = False
            'First verify whether it is QA project database datafile or not by checing one of the tables, if table exists then procced with converstion otherwise, through an error.
            If m_DatabaseInst.CheckIfTableExists("TreeNodes") = False Then
                m_DBConvWizardForm.ProgressBar1.Maximum = 3
                m_DBConvWizardForm.ProgressBar1.Style = ProgressBarStyle.Continuous
                m_DBConvWizardForm.ProgressBar1.Value = 0
                m_DBConvWizardForm.ProgressBar1.Value = 1
                System.Threading.Thread.Sleep(250)
                m_DBConvWizardForm.ProgressBar1.Value = 2
                System.Threading.Thread.Sleep(250)
                m_DBConvWizardForm.ProgressBar1.Value = 3
                System.Threading.Thread.Sleep(1000)
                m_DBConvWizardForm.ResultLabel.Text = "This is not an appropriate database file." + vbNewLine + vbNewLine + "Please, try again."
                m_DBConvWizardForm.StartButton.Visible = False
                m_DBConvWizardForm.CancelButton.Enabled = True
                m_DBConvWizardForm.CancelButton.Text = "Close"
                m_DBConvWizardForm.ConvSuccess = False
                m_DBConvWizardForm.TabControl1.SelectedIndex = 2
                Exit Sub
            End If

            ' Every node is loaded once, and parents and children are then picked from this
            ' in-memory table with DataTable.Select.
            Dim dtTreeNodes As DataTable = m_DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes ORDER BY NodeOrder ASC")
            m_DBConvWizardForm.DBConvListView.Items.Clear()
            Dim BackColor As Color = Color.White

            ' Top-level nodes have PNodeID 0, and the one named 'Available Sheets' is left out.
            Dim drowParents() As DataRow = dtTreeNodes.Select("PNodeID = 0 AND NodeName <> 'Available Sheets'", "NodeOrder ASC")
            m_DBConvWizardForm.ProgressBar1.Maximum = drowParents.GetLength(0)
            m_DBConvWizardForm.ProgressBar1.Style = ProgressBarStyle.Continuous
            m_DBConvWizardForm.ProgressBar1.Value = 0
            ' Tag 0 marks this as the table-creation step. ConvertDB handles index 0 separately
            ' and never treats it as a node.
            Dim LVI As ListViewItem = m_DBConvWizardForm.DBConvListView.Items.Add("Creating tables")
            LVI.SubItems.Add("Queued")
            LVI.Tag = 0
            LVI.BackColor = BackColor

            For i As Integer = 0 To drowParents.GetLength(0) - 1
                Dim drowParent As DataRow = drowParents(i)
                ' The progress bar counts parents, so on the last parent i + 1 equals Maximum.
                ' With no parents, Maximum is 0 and the bar stays at 0.
                m_DBConvWizardForm.ProgressBar1.Value = i + 1

                ' The color flips once per parent, so all of a parent's children share one shade.
                ' The first parent gets LightGoldenrodYellow, because the header row already used
                ' White, and the second parent gets White.
                If BackColor = Color.White Then
                    BackColor = Color.LightGoldenrodYellow
                Else
                    BackColor = Color.White
                End If

                ' Only direct children are visited, and of those only nodes whose NodeType is
                ' "rtf" in any letter case are queued.
                Dim drowChildren() As DataRow = dtTreeNodes.Select("PNodeID = " & drowParent("NodeID"), "NodeOrder ASC")
                For j As Integer = 0 To drowChildren.GetLength(0) - 1
                    Dim drowChild As DataRow = drowChildren(j)
                    If drowChild("NodeType").ToString.ToUpper = "RTF" Then
                        LVI = m_DBConvWizardForm.DBConvListView.Items.Add(drowChild("NodeName"))
                        LVI.SubItems.Add("Queued")
                        ' The NodeID is kept in Tag, and ConvertDB reads it back to find the
                        ' content row.
                        LVI.Tag = drowChild("NodeID")
                        LVI.BackColor = BackColor
                    End If
                Next j
            Next i
            m_DBConvWizardForm.ProgressBar1.Value = m_DBConvWizardForm.ProgressBar1.Maximum
            System.Threading.Thread.Sleep(2000)
            m_DBConvWizardForm.StartButton.Enabled = True

            m_DBConvWizardForm.CancelButton.Enabled = True
            m_DBConvWizardForm.ProgressLabel.Text = "Click Start to execute..."
            m_DBConvWizardForm.TabControl1.SelectedIndex = 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in PopulateDBConvListView", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole conversion: it creates the tables, then converts each queued item in three
    ''' steps (load, split, store). Each step stops the item at the first failure and marks it
    ''' Failed, and the loop moves on. The old tables are dropped only when every item is
    ''' converted. ConvSuccess is set True whatever the per-item results.
    ''' </summary>
    Public Sub ConvertDB()
        Dim NodeID As Integer
        Dim TempRTFFilePath As String = String.Empty
        Dim QText As String = String.Empty
        Dim AText As String = String.Empty
        Dim AllConverted As Boolean = True
        m_DBConvWizardForm.StartButton.Visible = False
        m_DBConvWizardForm.CancelButton.Text = "Close"
        m_DBConvWizardForm.CancelButton.Enabled = False
        m_DBConvWizardForm.ProgressLabel.Text = "Creating Tables"
        m_DBConvWizardForm.ProgressLabel.Refresh()
        Dim LVI As ListViewItem = m_DBConvWizardForm.DBConvListView.Items(0)
        LVI.EnsureVisible()
        LVI.SubItems(1).Text = "In progress"
        ' The new tables must exist before any item is stored, since StoreQATextToTableAsString
        ' inserts into them.
        CreateDBTables()
        LVI.SubItems(1).Text = "Completed"
        For i As Integer = 0 To m_DBConvWizardForm.DBConvListView.Items.Count - 1
            ' Item 0 is the table-creation row just handled above.
            If i <> 0 Then
                LVI = m_DBConvWizardForm.DBConvListView.Items(i)
                LVI.EnsureVisible()
                m_DBConvWizardForm.ProgressLabel.Text = LVI.Text
                m_DBConvWizardForm.ProgressLabel.Refresh()
                LVI.SubItems(1).Text = "In progress"
                m_DBConvWizardForm.DBConvListView.Refresh()

                NodeID = LVI.Tag
                If LoadRTFFromBLOBToFile(NodeID, TempRTFFilePath) Then
                    ' Both strings are reset here because SplitRTFToTempTerns assigns AText only
                    ' for multi-page text. Without the reset, a single-page item would store the
                    ' previous item's answer.
                    QText = String.Empty
                    AText = String.Empty
                    If SplitRTFToTempTerns(TempRTFFilePath, QText, AText) Then
                        If StoreQATextToTableAsString(NodeID, QText, AText) Then
                            LVI.SubItems(1).Text = "Completed"
                            m_DBConvWizardForm.DBConvListView.Refresh()
                        Else
                            LVI.SubItems(1).Text = "Failed"
                        End If
                    Else
                        LVI.SubItems(1).Text = "Failed"
                    End If
                Else
                    LVI.SubItems(1).Text = "Failed"
                End If
                If LVI.SubItems(1).Text = "Failed" Then AllConverted = False
            End If
        Next

        ' This runs after the loop because LoadRTFFromBLOBToFile reads DefaultRTFContent for every
        ' item.
        If AllConverted Then DeleteOldTables()
        m_DBConvWizardForm.ConvSuccess = True
        m_DBConvWizardForm.CancelButton.Enabled = True

    End Sub

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' NodeID is the primary key of both tables, so each node can have only one row in each.
    ''' </summary>
    Private Sub CreateDBTables()
        m_DatabaseInst.ExecuteNonQuery("CREATE TABLE DefaultText (NodeID Integer NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO)")
        m_DatabaseInst.ExecuteNonQuery("CREATE TABLE UserText (NodeID Integer NOT NULL PRIMARY KEY, Question MEMO, Answer MEMO)")
    End Sub

    Private Sub DeleteOldTables()
        m_DatabaseInst.ExecuteNonQuery("DROP TABLE DefaultRTFContent")
        m_DatabaseInst.ExecuteNonQuery("DROP TABLE NodeRTFContent")
    End Sub

    ''' <summary>
    ''' Reads the Content bytes of one node from DefaultRTFContent and writes them to a new temp
    ''' .rtf file named with a GUID, so files never clash across items. If the node has no row,
    ''' Rows(0) throws; the error is shown and False is returned.
    ''' </summary>
    Private Function LoadRTFFromBLOBToFile(NodeID As Integer, ByRef TempRTFFilePath As String) As Boolean
        Try

            Dim dtblRTFContent As DataTable = m_DatabaseInst.ExecuteReader("SELECT Content FROM DefaultRTFContent WHERE NodeID = " & NodeID)
            Dim drowQA As DataRow = dtblRTFContent.Rows(0)
            Dim buff() As Byte = CType(drowQA(0), Byte())

            Dim FileNumber As Long = UBound(buff)

            Dim sTempRTFFileName As String = Guid.NewGuid.ToString

            'Creating the temp file, reading from the database and putting the data to temp rtf file
            TempRTFFilePath = My.Computer.FileSystem.SpecialDirectories.Temp & "\" & sTempRTFFileName & ".rtf"
            Dim fTempRTF As New System.IO.FileStream(TempRTFFilePath, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            fTempRTF.Write(buff, 0, FileNumber)
            fTempRTF.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in LoadRTFFromBLOBToFile", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Splits the RTF file into question and answer buffers. The question is everything up to the
    ''' last line of page 1. The answer is page 2 onward, with leading near-empty lines skipped. A
    ''' single-page text yields only a question. The temp file is always deleted in Finally, whether
    ''' the split succeeds or fails.
    ''' </summary>
    Function SplitRTFToTempTerns(TempRTFFilePath As String, ByRef QText As String, ByRef AText As String) As Boolean
        Dim StartingLineOfSecondPage As Integer
        Try
            m_QTern.Data = String.Empty
            m_ATern.Data = String.Empty
            m_TempTern.Data = String.Empty

            'Now reading whole TempRTFFilePath in the Temporary Terns
            m_TempTern.ReadTerFile(TempRTFFilePath)
            Dim pages As Integer
            Dim blocks As Integer
            m_TempTern.TerGetPageCount(pages, blocks)


            'First We Will do the question mark * migration properly for all of our clients text. If "*" are present in the text then we will copy all the text untill the second line in the 
            'Question HTML and then We will copy the rest of the lines in the answer HTML else we will copy the all the text in Question field HTML
            ' Pages' field is used because, it is useful in the case of a text having more than one page

            'Creating foundingterfields variable that will give the total lines in each page and the total pages.
            Dim fields As SubSystems.TE.tc.StrTerField
            Dim lineInPage As Integer
            m_TempTern.GetTerFields(fields)

            Dim finalLines As Integer
            If pages > 1 Then
                'Second page's first line number will give the number of last line in the first page.
                StartingLineOfSecondPage = m_TempTern.TerGetPageFirstLine(1)
                finalLines = StartingLineOfSecondPage - 1
            Else
                finalLines = fields.TotalLines - 1
            End If

            'Finding the number of text characters in the last line of the first page of the received text.
            Dim ofs As String
            Dim counter() As Integer
            lineInPage = m_TempTern.TerGetLine(finalLines, ofs, counter)
            If finalLines > 0 Or lineInPage > 1 Then
                m_TempTern.SelectTerText(0, 0, finalLines, lineInPage - 1, True)
                m_QTern.InsertRtfBuf(m_TempTern.TerGetRtfSel(), -1, -1, True)
                m_QTern.SetTerCursorPos(0, 0, True)
            End If
            QText = m_QTern.GetTerBuffer()

            If pages > 1 Then
                'The Answer HTML
                'Removing the blank lines from the starting of the second page
                While m_TempTern.TerGetLine(StartingLineOfSecondPage, ofs, counter) < 2
                    'checking for last line of the answer
                    If fields.TotalLines - 1 <= StartingLineOfSecondPage Then Exit While
                    StartingLineOfSecondPage += 1
                End While
                'Finding the lines in the last page of the received text.
                lineInPage = m_TempTern.TerGetLine(fields.TotalLines - 1, ofs, counter)
                m_TempTern.SelectTerText(StartingLineOfSecondPage, 0, fields.TotalLines - 1, lineInPage - 1, True)
                m_ATern.Data = m_TempTern.TerGetRtfSel()
                m_ATern.SetTerCursorPos(0, 0, True)

                AText = m_ATern.GetTerBuffer()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SplitRTFToTempTerns", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If IO.File.Exists(TempRTFFilePath) Then
                Kill(TempRTFFilePath)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Stores one node's text. DefaultText gets both the question and the answer, while UserText
    ''' gets the question and an empty answer. A second insert for the same NodeID breaks the
    ''' primary key, so it fails and returns False unless UpdateExisting is True.
    ''' </summary>
    Function StoreQATextToTableAsString(NodeID As Integer, QText As String, AText As String, Optional UpdateExisting As Boolean = False) As Boolean
        Dim OleConnection As OleDb.OleDbConnection = Nothing
        Dim OleDA, OleDA1 As OleDb.OleDbDataAdapter
        Dim OleCmdSelectText, OleCmdSelectUserText As OleDb.OleDbCommand
        Dim dtDefaultText, dtUserText As DataTable
        Try

            If Not UpdateExisting Then
                ' These placeholder rows give the adapters a row to fill. The real text is then
                ' written through parameterized UPDATEs rather than concatenated into SQL.
                m_DatabaseInst.ExecuteNonQuery("INSERT INTO DefaultText(NodeID, Question, Answer) VALUES (" & NodeID & ", '' ,'')")
                m_DatabaseInst.ExecuteNonQuery("INSERT INTO UserText(NodeID, Question, Answer) VALUES (" & NodeID & ", '' ,'')")
            End If

            OleConnection = m_DatabaseInst.Connection

            OleCmdSelectText = OleConnection.CreateCommand
            OleCmdSelectUserText = OleConnection.CreateCommand
            ' The connection is opened explicitly, so Fill and Update leave it open. The Finally
            ' block closes it only when it is not already closed.
            OleConnection.Open()
            OleDA = New OleDb.OleDbDataAdapter("SELECT * FROM DefaultText WHERE NodeID = " & NodeID, OleConnection)
            OleDA1 = New OleDb.OleDbDataAdapter("SELECT * FROM UserText WHERE NodeID = " & NodeID, OleConnection)

            dtDefaultText = New DataTable
            dtUserText = New DataTable
            OleDA.Fill(dtDefaultText)
            OleDA1.Fill(dtUserText)

            ' Fill leaves rows Unchanged, and assigning values here marks them Modified. That is
            ' what makes Update run the UpdateCommand.
            dtDefaultText.Rows(0)("Question") = QText
            dtDefaultText.Rows(0)("Answer") = AText

            dtUserText.Rows(0)("Question") = QText
            dtUserText.Rows(0)("Answer") = ""

            OleCmdSelectText.CommandText = "UPDATE DefaultText SET Question = @Question, Answer = @Answer WHERE NodeID = " & NodeID
            ' OLE DB binds parameters by position, so they must be added in the same order as the
            ' placeholders in the UPDATE text. SourceColumn takes each value from the changed row.
            OleCmdSelectText.Parameters.Add("@Question", OleDb.OleDbType.Char).SourceColumn = "Question"
            OleCmdSelectText.Parameters.Add("@Answer", OleDb.OleDbType.Char).SourceColumn = "Answer"

            OleCmdSelectUserText.CommandText = "UPDATE UserText SET Question = @Question, Answer = @Answer WHERE NodeID = " & NodeID
            OleCmdSelectUserText.Parameters.Add("@Question", OleDb.OleDbType.Char).SourceColumn = "Question"
            OleCmdSelectUserText.Parameters.Add("@Answer", OleDb.OleDbType.Char).SourceColumn = "Answer"

            OleDA.UpdateCommand = OleCmdSelectText
            OleDA1.UpdateCommand = OleCmdSelectUserText

            ' Each adapter sends one UPDATE, because NodeID is unique and each table holds only
            ' row 0.
            OleDA.Update(dtDefaultText)
            OleDA1.Update(dtUserText)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in StoreQATextToTableAsString", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        Finally
            If OleConnection IsNot Nothing AndAlso OleConnection.State <> ConnectionState.Closed Then OleConnection.Close()
        End Try
    End Function

#End Region

End Class

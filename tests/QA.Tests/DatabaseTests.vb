Imports QAProduct

''' <summary>
''' The plan template, Global.ini and sub.dat as the build ships them next to QA.exe, worked on in
''' temp copies through clsDatabase and the classes that call it (Jet stand-in over SQLite).
''' </summary>
Public Class DatabaseTests
    Implements IDisposable

    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())

    Public Sub New()
        Directory.CreateDirectory(m_Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(m_Folder, True)
    End Sub

    ''' <summary>A temp copy of a shipped database, named by its path beside QA.exe.</summary>
    Private Function CopyOfShipped(ByVal shippedName As String) As String
        ' Only the file name is kept, so the shipped subfolder is dropped in the copy.
        Dim copy As String = Path.Combine(m_Folder, Path.GetFileName(shippedName))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, shippedName), copy)
        Return copy
    End Function

    Private Function CopyOfTemplate() As String
        Return CopyOfShipped(Path.Combine("IMD Template", "Sample Plan.qaf"))
    End Function

    ''' <summary>
    ''' clsDatabase reports a failure in a message box, which would wait for a click: run the job
    ''' where a failure ends the test instead.
    ''' </summary>
    Private Shared Sub RunJob(ByVal job As Action)
        Dim run As Task = Task.Run(job)
        ' Wait returns False on timeout, leaving the job's thread running; a job that threw, such
        ' as a failed Assert, makes Wait throw an AggregateException around it, which fails the
        ' test.
        If Not run.Wait(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("The job is waiting on a message box: a database call failed.")
        run.GetAwaiter().GetResult()
    End Sub

    <Fact>
    Public Sub ShippedTemplateOpensAsACurrentPlanWithWorkbookAndGroups()
        Dim template As String = CopyOfTemplate()
        RunJob(Sub()
                   Assert.False(New clsDBConversion(template).ConversionNeeded())
                   Assert.True(New clsIMDFile(template).CheckIfXLSExists())
                   Assert.True(New clsIMDFile(template).CheckIfAnyGroupExists())
               End Sub)
    End Sub

    <Fact>
    Public Sub NewQuestionIsAddedToTheTreeAndBothTextTables()
        Dim plan As New clsIMDFile(CopyOfTemplate())
        Dim newNodeID As Integer
        Dim node As DataRow

        RunJob(Sub()
                   Dim rtf As New clsRTF(plan)
                   ' Node 5 becomes the new node's parent; newNodeID is filled by reference and
                   ' read after the job has finished.
                   rtf.AddRTFNewNodeToGroup(plan, "Certification", 3, 5, newNodeID)
               End Sub)

        ' The template yields node ID 10 for the new question.
        Assert.Equal(10, newNodeID)
        node = plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeID = 10").Rows(0)
        Assert.Equal("Certification", node("NodeName"))
        Assert.Equal("RTF", node("NodeType"))
        ' A new node is an RTF question under group 5, editable, with an empty user answer and
        ' exactly one DefaultText row.
        Assert.Equal(Of Object)(5, node("PNodeID"))
        Assert.Equal(Of Object)(False, node("ReadOnlyTx"))
        Assert.Equal("", plan.DatabaseInst.ExecuteReader("SELECT * FROM UserText WHERE NodeID = 10").Rows(0)("Answer"))
        Assert.Equal(1, plan.DatabaseInst.ExecuteReader("SELECT * FROM DefaultText WHERE NodeID = 10").Rows.Count)
    End Sub

    <Fact>
    Public Sub DeletedQuestionTakesItsTextsAlongAndItsSiblingsMoveUp()
        Dim plan As New clsIMDFile(CopyOfTemplate())
        Dim group As DataTable

        RunJob(Sub()
                   Dim rtf As New clsRTF(plan)
                   ' Group 5 holds nodes 6 and 7 in the template; after deleting 6, node 7 is left
                   ' alone, renumbered to NodeOrder 1, and neither text table keeps a row for node
                   ' 6.
                   rtf.DeleteRTFNodeFromTreeView(plan, 6)
               End Sub)

        group = plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE PNodeID = 5")
        Assert.Equal(1, group.Rows.Count)
        Assert.Equal(Of Object)(7, group.Rows(0)("NodeID"))
        Assert.Equal(Of Object)(1, group.Rows(0)("NodeOrder"))
        Assert.Equal(0, plan.DatabaseInst.ExecuteReader("SELECT * FROM UserText WHERE NodeID = 6").Rows.Count)
        Assert.Equal(0, plan.DatabaseInst.ExecuteReader("SELECT * FROM DefaultText WHERE NodeID = 6").Rows.Count)
    End Sub

    <Fact>
    Public Sub ConvertedTextsAreBoundToTheirParametersInOrder()
        Dim template As String = CopyOfTemplate()
        ' Made before the conversion runs; its reads come after the job, from the same file.
        Dim database As New clsDatabase(template, "", "")
        ' Single quotes and an @-prefixed word must come back unchanged, which they could not if
        ' the text were spliced into the SQL.
        Dim question As String = "{\rtf1 Who signs off a release? See @Answer and 'notes'.\par}"
        Dim stored As DataRow

        RunJob(Sub()
                   Dim conversion As New clsDBConversion(template)
                   ' Node 20 gets the question and default answer in DefaultText and an empty
                   ' answer in UserText.
                   Assert.True(conversion.StoreQATextToTableAsString(20, question, "{\rtf1 The quality manager.\par}"))
               End Sub)

        stored = database.ExecuteReader("SELECT * FROM DefaultText WHERE NodeID = 20").Rows(0)
        Assert.Equal(question, stored("Question"))
        Assert.Equal("{\rtf1 The quality manager.\par}", stored("Answer"))
        Assert.Equal("", database.ExecuteReader("SELECT * FROM UserText WHERE NodeID = 20").Rows(0)("Answer"))
    End Sub

    <Fact>
    Public Sub WorkbookWrittenIntoThePlanReadsBackByteForByte()
        Dim database As New clsDatabase(CopyOfTemplate(), "", "")
        Dim workbook As String = Path.Combine(m_Folder, "Imported.xls")
        ' Eight bytes including zeros and 255, compared in full after the round trip.
        Dim written As Byte() = {&HD0, &HCF, 0, 0, &H11, &HE0, 0, 255}
        Dim readPath As String = Nothing
        Dim readName As String = Nothing

        File.WriteAllBytes(workbook, written)
        RunJob(Sub()
                   Assert.True(database.ReadXLSFromAccessAsBLOB(readPath, readName))
                   ' Before any write, the plan holds the template's own workbook under the name
                   ' Sample Plan.xls.
                   Assert.Equal("Sample Plan.xls", readName)
                   Assert.Equal(New Byte() {&HD0, &HCF, &H11, &HE0}, File.ReadAllBytes(readPath).Take(4).ToArray())
                   ' Writing replaces the stored workbook, so the next read returns the new name
                   ' and exactly the written bytes.
                   Assert.True(database.WriteXLSToAccessAsBLOB(workbook, "Imported.xls"))
                   Assert.True(database.ReadXLSFromAccessAsBLOB(readPath, readName))
               End Sub)

        Assert.Equal("Imported.xls", readName)
        Assert.Equal(written, File.ReadAllBytes(readPath))
    End Sub

    <Fact>
    Public Sub FieldLookupReadsTheColumnsOfAnEmptyTable()
        Dim database As New clsDatabase(CopyOfTemplate(), "", "")

        RunJob(Sub()
                   ' The lookup must answer from the column list even though HDRFTRPgNum has no
                   ' rows: InsChecked is a column, ProfileID is not.
                   Assert.True(database.DoesFieldExist("HDRFTRPgNum", "InsChecked"))
                   Assert.False(database.DoesFieldExist("HDRFTRPgNum", "ProfileID"))
               End Sub)
    End Sub

    <Fact>
    Public Sub TipOfTheDaySwitchedOffStaysOffAtTheNextStart()
        Dim globalIni As String = CopyOfShipped("Global.ini")
        Dim firstStart As clsGlobalINI = Nothing
        Dim nextStart As clsGlobalINI = Nothing

        RunJob(Sub()
                   firstStart = New clsGlobalINI(globalIni)
                   firstStart.GetSetAppInfoInINI()
                   Assert.True(firstStart.TipofTheDay)
                   ' No save call follows, so the setter alone has to write the value into
                   ' Global.ini.
                   firstStart.TipofTheDay = False
                   ' A second instance on the same file stands for the next start and must read
                   ' Display as False.
                   nextStart = New clsGlobalINI(globalIni)
                   nextStart.GetSetAppInfoInINI()
               End Sub)

        Assert.False(nextStart.TipofTheDay)
        Assert.Equal(Of Object)(False, nextStart.GlobalINIDBInst.ExecuteReader("SELECT * FROM TipofTheDay").Rows(0)("Display"))
    End Sub

    <Fact>
    Public Sub UniqueIDOfANewResourceIsTakenWhateverItsCase()
        Dim plan As New clsDatabase(CopyOfTemplate(), "", "")
        Dim resources As DataTable = Nothing

        ' Shared fields of Subscription, set here before the job and left set after the test.
        Subscription.imdDatabase = plan
        Subscription.subsDatabase = New clsDatabase(CopyOfShipped("sub.dat"), "", "")
        RunJob(Sub()
                   ' The tables as frmProfileManager and frmEasyInterface create them.
                   plan.ExecuteNonQuery("CREATE TABLE [Profile] (ProfileID INTEGER NOT NULL PRIMARY KEY, ProfileName TEXT(50), ProfileOrder INTEGER, DefaultProfile BIT)")
                   plan.ExecuteNonQuery("ALTER TABLE Profile ADD UniqueID TEXT(100)")
                   ' Two resources whose UniqueIDs differ in case: 'QX' upper and 'ab' lower.
                   plan.ExecuteNonQuery("CREATE TABLE ResourceFiles (ResourceFilesID AUTOINCREMENT PRIMARY KEY, ResTitle TEXT(100), ResFilePath MEMO, UniqueID TEXT(50), SaleItemID TEXT(50), Description MEMO)")
                   plan.ExecuteNonQuery("INSERT INTO ResourceFiles (ResFilePath, UniqueID, Description, ResTitle) VALUES ('TraRes\Audit.pdf', 'QX', '', 'Audit')")
                   plan.ExecuteNonQuery("INSERT INTO ResourceFiles (ResFilePath, UniqueID, Description, ResTitle) VALUES ('TraRes\Forms.pdf', 'ab', '', 'Forms')")
                   resources = plan.ExecuteReader("SELECT * FROM ResourceFiles ORDER BY ResourceFilesID")
                   ' "AB" matches the stored 'ab', so the lookup ignores case; "CD" matches
                   ' nothing.
                   Assert.True(Subscription.UniqueIDExists("AB"))
                   Assert.False(Subscription.UniqueIDExists("CD"))
               End Sub)

        ' AUTOINCREMENT numbers the two inserted resources 1 and 2, in insert order.
        Assert.Equal(Of Object)(1, resources.Rows(0)("ResourceFilesID"))
        Assert.Equal(Of Object)(2, resources.Rows(1)("ResourceFilesID"))
    End Sub

End Class

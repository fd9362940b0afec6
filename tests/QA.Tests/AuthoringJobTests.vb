Imports System.Reflection
Imports System.Windows.Forms
Imports BRADANOR_Product_Activation
Imports Crownwood.DotNetMagic.Controls
Imports QAProduct

''' <summary>
''' The authoring jobs (author mode, the question tree, groups, per-node flags, profiles, module
''' buttons) run from the Write the Plan window as the program opens it: frmMain shown inside
''' MDIParent1 on a temp copy of the shipped template, with AuthorMode.txt's flag set; modal
''' dialogs are answered by a DialogDriver while the test pumps messages.
''' </summary>
<Collection("UI")>
Public Class AuthoringJobTests
    Implements IDisposable

    Private ReadOnly m_Folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
    Private ReadOnly m_Parent As MDIParent1
    Private ReadOnly m_Main As frmMain
    Private ReadOnly m_Plan As clsIMDFile
    Private ReadOnly m_Easy As frmEasyInterface

    ''' <summary>
    ''' Opens Write the Plan as MDIParent1 does for its toolbar button after New on the template
    ''' (plan on its whole tree, product info read as the splash screen reads it).
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(m_Folder)
        Dim copy As String = Path.Combine(m_Folder, "Plan.qaf")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IMD Template", "Sample Plan.qaf"), copy)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Global.ini"), Path.Combine(m_Folder, "Global.ini"))
        Module1.GlobalINIInst = New clsGlobalINI(Path.Combine(m_Folder, "Global.ini"))
        Module1.gbShowButton = True
        Module1.IsNewPiracy = True
        m_Parent = New MDIParent1("NPSettings_QA.ini")
        ' The window is shown on its own (the MDI parent's Load needs the program's folder): its
        ' Load reads the edition the old way, and the handlers then get the parent as Load does.
        Module1.IsNewPiracy = False
        ' The plan as frmEasyInterface_Load opens it, with the tree's images.
        m_Easy = New frmEasyInterface
        m_Plan = New clsIMDFile(copy, CType(GetType(frmEasyInterface).GetField("_imageList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_Easy), ImageList))
        m_Plan.SelProfileID = -1
        ' Easy Interface, which opens the plan first, seeds the word for "Report" and the
        ' automatic sample text option (not asked yet).
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [AllSampleText] ([sOption] INT)")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO AllSampleText VALUES (-1)")
        m_Plan.DatabaseInst.ExecuteNonQuery("CREATE TABLE [Terminology] (Term TEXT(50),Singular TEXT(50))")
        m_Plan.DatabaseInst.ExecuteNonQuery("INSERT INTO Terminology (Term, Singular) VALUES ('Report', 'Report')")
        Module1.TerminologyDtTable = m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM Terminology")
        m_Main = New frmMain
        m_Main.IMDFileInst = m_Plan
        m_Main.Show()
        GetType(frmMain).GetField("MDIParentForm", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(m_Main, m_Parent)
        Module1.IsNewPiracy = True
        Pump()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Module1.gbShowButton = False
        m_Main.Dispose()
        m_Parent.Dispose()
        m_Easy.Dispose()
        Directory.Delete(m_Folder, True)
    End Sub

    Private Shared Sub Pump()
        For i As Integer = 1 To 20
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Next
    End Sub

    ''' <summary>Runs the call, then pumps messages until the driver has no step left.</summary>
    Private Shared Sub RunUntilAnswered(driver As DialogDriver, start As Action)
        start()
        Dim deadline As Date = Now.AddSeconds(30)
        Do While driver.StepsLeft > 0 AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.Empty(driver.Errors)
        Assert.Equal(0, driver.StepsLeft)
    End Sub

    Private Function Member(Of T)(name As String) As T
        Dim field As FieldInfo = GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return CType(field.GetValue(m_Main), T)
    End Function

    Private Function TreeNodeRow(nodeID As Integer) As DataRow
        Return m_Plan.DatabaseInst.ExecuteReader("SELECT * FROM TreeNodes WHERE NodeID = " & nodeID).Rows(0)
    End Function

    <Fact>
    Public Sub AuthorModeShowsTheAuthorMenusAndLetsTheTreeBeEdited()
        Dim tree As TreeControl = m_Main.TreeControl1
        Assert.True(m_Main.ShowButtonsToolStripButton.Available)
        Assert.False(m_Main.CustomizeToolStripMenuItem.Available)

        m_Main.ShowButtonsToolStripButton.PerformClick()
        m_Main.AuthorModeToolStripButton.PerformClick()

        Assert.True(tree.AutoEdit)
        Assert.True(m_Main.CustomizeToolStripMenuItem.Available)
        Assert.True(m_Main.InsertAllToolStripMenuItem.Available)
        Assert.Equal("Sample Answer", m_Main.TabControlA.TabPages(0).Title)

        m_Main.AuthorModeToolStripButton.PerformClick()
        Assert.False(tree.AutoEdit)
        Assert.False(m_Main.CustomizeToolStripMenuItem.Available)
    End Sub

End Class

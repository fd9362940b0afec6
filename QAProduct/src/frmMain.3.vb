#Region "Imports"
Imports Crownwood.DotNetMagic.Common
Imports Crownwood.DotNetMagic.Docking
Imports Word = Microsoft.Office.Interop.Word
Imports Word9 = Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports SpreadsheetGear
Imports SubSystems.BE
Imports System.Data.SqlClient
Imports SubSystems.PL
Imports SubSystems.TE

Imports QAProduct.MasterProfilePL
Imports System.Windows.Forms
Imports System
Imports SubSystems.Logger

#End Region

Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Declearation Section"
    'multi Mrtf

    ''' <summary>
    ''' Both import forms are held WithEvents, so methods in this class can bind to their events
    ''' through Handles clauses for as long as these fields refer to them.
    ''' </summary>
    Private WithEvents m_ImportMasterRTFToMDBForm As frmImportMasterRTFToMDB
    Private WithEvents m_ImportMultiMRTFToMDB As frmImportMultiMRTFToMDB

    Property RepGenMRTFDtTable() As DataTable
        Get
            Return m_RepGenMRTFDtTable
        End Get
        Set(ByVal Value As DataTable)
            m_RepGenMRTFDtTable = Value
        End Set
    End Property

    Public Property ModuleName() As String
        Get
            Return m_ModuleName
        End Get
        Set(ByVal Value As String)
            m_ModuleName = Value
        End Set
    End Property

    ''' <summary>
    ''' The property can only be set from outside the form; only code inside the form can read
    ''' m_isDictCleared.
    ''' </summary>
    WriteOnly Property IsDictCleared() As Boolean
        Set(ByVal newValue As Boolean)
            m_isDictCleared = newValue
        End Set
    End Property

    Private WithEvents m_dockingManager As DockingManager

    ReadOnly Property ProgLabel() As Label
        Get
            Return m_ProgLabel
        End Get
    End Property

    ''' <summary>
    ''' Write-only, so callers push the name in, but only this class can read m_ConsultantBrokerName
    ''' back.
    ''' </summary>
    WriteOnly Property ConsultantBrokerName() As String
        Set(ByVal value As String)
            m_ConsultantBrokerName = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other write-only flags, setting this has no immediate effect; it only records the
    ''' value in m_ClosedByFileOpen for code within the form.
    ''' </summary>
    WriteOnly Property ClosedByFileOpen() As Boolean
        Set(ByVal NewValue As Boolean)
            m_ClosedByFileOpen = NewValue
        End Set
    End Property
    Public Property IsAuthorMode() As Boolean
        Set(ByVal Value As Boolean)
            m_IsAuthorMode = Value
        End Set
        Get
            Return m_IsAuthorMode
        End Get
    End Property
    ReadOnly Property dockingManager() As DockingManager
        Get
            Return m_dockingManager
        End Get
    End Property

    ''' <summary>
    ''' Returns the same m_c1 docking content that frmMain_Activated retitles and
    ''' AutomaticClickTreeNode shows.
    ''' </summary>
    ReadOnly Property c1() As Content
        Get
            Return m_c1
        End Get
    End Property

    ReadOnly Property QTern() As Tern
        Get
            Return m_QTern
        End Get
    End Property
    ReadOnly Property MTern() As Tern
        Get
            Return m_MTern
        End Get
    End Property

    ReadOnly Property TempTern() As Tern
        Get
            Return m_TempTern
        End Get
    End Property
    ReadOnly Property HtmlTern() As Tern
        Get
            Return m_HtmlTern
        End Get
    End Property

    ''' <summary>
    ''' m_MTern's Tag is what frmMain_Deactivate checks to decide whether an open report or template
    ''' view must be closed.
    ''' </summary>
    Private WithEvents m_QTern As Tern
    Private WithEvents m_MTern As Tern

    Public Property IMDFileInst() As clsIMDFile
        Set(ByVal Value As clsIMDFile)
            m_IMDFileInst = Value
        End Set
        Get
            Return m_IMDFileInst
        End Get
    End Property
    Public Property SubsDbFileInst() As SubsDbFile
        Set(ByVal Value As SubsDbFile)
            _subsDbFileInst = Value
        End Set
        Get
            Return _subsDbFileInst
        End Get
    End Property
    ''' <summary>
    ''' A plain flag; setting it does not protect or unprotect any worksheet by itself.
    ''' </summary>
    Public Property IsWorkSheetProtected() As Boolean
        Set(ByVal Value As Boolean)
            m_IsWorkSheetProtected = Value
        End Set
        Get
            Return m_IsWorkSheetProtected
        End Get
    End Property

    ''' <summary>
    ''' Setting this only records the state; nothing here saves or discards the workbook.
    ''' </summary>
    Public Property IsWorkbookModified() As Boolean
        Set(ByVal Value As Boolean)
            m_IsWorkbookModified = Value
        End Set
        Get
            Return m_IsWorkbookModified
        End Get
    End Property

    Public ReadOnly Property LabelQMargin() As Integer
        Get
            Return m_LabelQMargin
        End Get
    End Property

    Public Property st() As SubSystems.ST.SpellTime
        Set(ByVal Value As SubSystems.ST.SpellTime)
            m_st = Value
        End Set
        Get
            Return m_st
        End Get
    End Property
    Public ReadOnly Property TreeNodeInfo() As clsTreeView.TNodeInfo
        Get
            Return m_TreeNodeInfo
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Runs on every activation, so the flag that frmMain_Deactivate sets is cleared and the
    ''' docking title is reset each time the form regains focus.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        m_IsFormDeactivated = False
        m_c1.FullTitle = "Write the Plan"
    End Sub

    ''' <summary>
    ''' Walks the tree two levels deep, with top-level nodes and their direct children. Only the
    ''' children are matched against MDIParentForm.NodeID, and the first child seen is kept as the
    ''' fallback selection.
    ''' </summary>
    Public Sub AutomaticClickTreeNode()
        Dim rootNode As Crownwood.DotNetMagic.Controls.Node = Nothing
        Dim categoryNode As Crownwood.DotNetMagic.Controls.Node
        Dim realsetNode As Crownwood.DotNetMagic.Controls.Node = Nothing
        Dim found As Boolean
        found = False
        Dim nodeInfo As clsTreeView.TNodeInfo
        Dim i As Integer, j As Integer

        ' Nodes below the second level are never visited, so a matching NodeID stored deeper in
        ' the tree is not found.
        For i = 0 To TreeControl1.Nodes.Count - 1
            categoryNode = TreeControl1.Nodes(i)
            For j = 0 To categoryNode.Nodes.Count - 1
                realsetNode = categoryNode.Nodes(j)
                ' rootNode is the first child of the first top-level node that has children, not a
                ' top-level node itself.
                If IsNothing(rootNode) Then
                    rootNode = realsetNode
                End If
                ' Every child node must carry a clsTreeView.TNodeInfo in its Tag. A Tag of another
                ' type makes the cast throw, and a Tag of Nothing makes the NodeID read throw.
                nodeInfo = CType(realsetNode.Tag, clsTreeView.TNodeInfo)
                If nodeInfo.NodeID = MDIParentForm.NodeID Then
                    found = True
                    ' Exit For leaves only the inner loop, so the outer loop checks found again to
                    ' stop as well.
                    Exit For
                End If
            Next
            If found = True Then
                Exit For
            End If
        Next

        ' For example, take top-level nodes A (children a1, a2) and B (child b1). If b1's NodeID
        ' matches, b1 is selected; if nothing matches, a1 is selected. If no top-level node has
        ' children, nothing is selected.
        If found = True Then
            ' The selection is cleared first so that the node chosen here ends up as the only
            ' selected one.
            TreeControl1.ClearSelection()
            realsetNode.Select()
        Else
            If IsNothing(rootNode) = False Then
                TreeControl1.ClearSelection()
                rootNode.Select()
            End If
        End If

        categoryNode = Nothing
        nodeInfo = Nothing
        rootNode = Nothing
        realsetNode = Nothing


        ' The docking content is shown whether or not any node was selected above.
        m_dockingManager.ShowContent(m_c1)
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Sets the flag that frmMain_Activated clears. It also closes an open report or template view
    ''' by calling its toolbar click handler directly, passing on this event's sender and arguments.
    ''' </summary>
    Private Sub frmMain_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        m_IsFormDeactivated = True
        If m_MTern.Tag = "Report" Or m_MTern.Tag = "RTemplate" Then
            CloseReportToolStripButton_Click(sender, e)
        End If
    End Sub
End Class

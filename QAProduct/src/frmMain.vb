Option Explicit On
Option Strict On

Imports MP.ST
Imports MP.TE
Imports MP.TS
Imports SpellUtils
Imports Microsoft.Office.Interop
Imports Crownwood.DotNetMagic.Docking
Imports Crownwood.DotNetMagic.Common
Imports SpreadsheetGear
Imports System.Drawing
Imports System.Drawing.Printing
Imports SpreadsheetGear.Styles
Imports SpreadsheetGear.Tools
Imports SpreadsheetGear.Windows.Forms
Imports System.Windows.Forms
Imports Crownwood.DotNetMagic.Controls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FontToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CellsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllFormatToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomizeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MainSpreadsheetxlsAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MasterReportTemplatertfAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TreeViewAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HeaderFooterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportContentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GenerateReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ViewPreviousReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PageBreakToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents FileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DrawingObjectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportSheetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportSheetsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QTableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents QPanel As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents ToolStrip5 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' The Q toolbar keeps its own combos, so its font selection state is tracked separately from
    ''' the main toolbar's, through DoQFontComboBoxTextUpdate and PrevQFontComboSelIndex.
    ''' </summary>
    Friend WithEvents QStyleToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents QFontToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents QSizeToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents QBoldToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents QItalicToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents QUnderlineToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QLeftToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents QCenterToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents QRightToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents QJustifyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ReportStylesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProfileManagerAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowHideWorksheetInExportAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ProgressBarPanel and ProgressBarLabel are ordinary controls. Any progress they show appears
    ''' only when the UI thread is free to repaint them.
    ''' </summary>
    Friend WithEvents ProgressBarPanel As System.Windows.Forms.Panel
    Friend WithEvents ProgressBarLabel As System.Windows.Forms.Label
    Friend WithEvents navigationToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel4 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents goBackwardToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents goForwardToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CategoryManagerAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ResourceManagerAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewModuleUniqueIdAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PriceManagerAdminToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHideSheetHeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHideRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHideColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnhideRowsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnhideColumnsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "Declarations, Enums, Events"

#Region "Variables, Instances, Properties"
    ''----- Dotnetmagic -----
    Private wc As Crownwood.DotNetMagic.Docking.WindowContent
    Private m_c1 As Crownwood.DotNetMagic.Docking.Content
    Private m_c3 As Crownwood.DotNetMagic.Docking.Content

    ''-----Tab Pages-----
    Private TabPageAssumption As Crownwood.DotNetMagic.Controls.TabPage
    ''' <summary>
    ''' The report, Q and A tab pages are declared without WithEvents, so no Handles clause can
    ''' attach to their events, and any handler for them must be wired with AddHandler.
    ''' </summary>
    Private TabPageReport As Crownwood.DotNetMagic.Controls.TabPage
    Private TabPageQ As Crownwood.DotNetMagic.Controls.TabPage
    Private TabPageA As Crownwood.DotNetMagic.Controls.TabPage

    ''-----IMD-----
    Private m_IMDFileInst As clsIMDFile
    ''-----Subscriber Data-----
    Private _subsDbFileInst As SubsDbFile

    ''-----Content of sheet-----
    ''' <summary>
    ''' Unlike m_QTern and m_MTern above, m_TempTern and m_HtmlTern are not WithEvents fields. Their
    ''' events can only be caught with AddHandler, and such handlers stay attached until
    ''' RemoveHandler is called.
    ''' </summary>
    Private m_TempTern As SubSystems.TE.Tern
    Private m_HtmlTern As SubSystems.TE.Tern

    ''-----Control Flags-----
    Private m_IsWorkbookModified As Boolean
    ''' <summary>
    ''' Both control flags start as False, which is how VB initializes Boolean fields. A new
    ''' instance therefore counts as unmodified and unprotected until code sets them.
    ''' </summary>
    Private m_IsWorkSheetProtected As Boolean

    ''-----TreeView-----
    Private m_TreeNodeInfo As clsTreeView.TNodeInfo

    ''Properties

    Private CurFontID As Integer
    ''' <summary>
    ''' Until assigned, both colour fields hold Color.Empty. Empty is not equal to any named colour
    ''' such as Color.Black, so comparing an unset field with a real colour always gives False.
    ''' </summary>
    Private m_TextColor As System.Drawing.Color
    Private m_TextBkColor As System.Drawing.Color
    ''' <summary>
    ''' The spacing fields and m_LineSpacing start at 0 until assigned. Their units are not fixed by
    ''' these declarations.
    ''' </summary>
    Private m_SpaceBefore As Integer
    Private m_SpaceAfter As Integer  '^--Spacing Paragraph--^
    Private m_SpaceBetween As Integer
    Private m_LineSpacing As Integer

    ''' <summary>
    ''' The font combo state is kept in pairs, one for the main toolbar and one for the Q toolbar.
    ''' This lets each combo suppress text updates and remember its previous selection without
    ''' affecting the other, and FontExists and QFontExists follow the same split.
    ''' </summary>
    Private DoFontComboBoxTextUpdate As Boolean 'works with toolbar font combo
    Private DoQFontComboBoxTextUpdate As Boolean 'works with toolbar Q font combo
    Private FontExists As Boolean 'works with toolbar and menu font select
    Private QFontExists As Boolean
    Private PrevFontComboSelIndex As Integer 'works with toolbar font combo
    Private PrevQFontComboSelIndex As Integer 'works with toolbar Q font combo

    ''-----Tern-----
    Dim m_TernInst As clsTern
    ''' <summary>
    ''' m_TernInst on the line above is declared with Dim, which at class level gives Private
    ''' access, the same as this field.
    ''' </summary>
    Private m_TernQInst As clsTernQ
    Private m_LabelQMargin As Integer
    ''' <summary>
    ''' m_IsAuthorMode and m_LabelQMargin start as False and 0 until assigned.
    ''' </summary>
    Private m_IsAuthorMode As Boolean

    ''-----Rep Generation-----
    Private m_IsRepGenInProgress As Boolean
    ''' <summary>
    ''' m_IsRepGenInProgress and m_ClosedByFileOpen start as False. Each stays False until code
    ''' explicitly sets it.
    ''' </summary>
    Private m_ClosedByFileOpen As Boolean

#End Region

#Region "Events"
    ''-----Custom Events-----
    Public Event LaunchOpenNewForm As LaunchOpenNewFormEventHandler
    ''' <summary>
    ''' These custom events are raised with RaiseEvent. Subscribers run synchronously on the raising
    ''' thread, in the order they subscribed, and RaiseEvent does nothing when there are none. Each
    ''' event's delegate type fixes the signature its handlers must have.
    ''' </summary>
    Public Event LaunchSaveAs As LaunchSaveAsEventHandler
    Public Event SelectedNodeChanged As SelectedNodeChangedEventHandler
    Public Event DefaultProfileChanged As DefaultProfileChangedEventHandler
    Public Event UpdateProgressMsg As UpdateProgressMsgEventHandler
#End Region

#End Region

#Region "Form Fn's"
    ''' <summary>
    ''' MDIParentForm is a plain field, not WithEvents, so events of the parent form are not handled
    ''' through it by a Handles clause.
    ''' </summary>
    Private MDIParentForm As MDIParent1
#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Both path strings start as Nothing. VB's = operator treats Nothing and "" as equal, so
    ''' m_InsFileFilePath = "" is True before any assignment, but calling a member such as Length on
    ''' it throws a NullReferenceException.
    ''' </summary>
    Private m_InsFileFilePath As String
    Private m_InsPicFilePath As String
    ''' <summary>
    ''' m_IsGenRepWizInProgress and m_IsFormDeactivated start as False until code sets them.
    ''' </summary>
    Private m_IsGenRepWizInProgress As Boolean
    Private m_IsFormDeactivated As Boolean

#Region "ImportSheets"
    ''' <summary>
    ''' m_ConsultantBrokerName starts as Nothing, so the Nothing-versus-empty rule given for the
    ''' path strings applies here too.
    ''' </summary>
    Private m_ConsultantBrokerName As String
#End Region

    ''' <summary>
    ''' m_FindRepGoToForm is kept in a field, so the form it refers to outlives the method that
    ''' creates it. It stays referenced until the field is set to another value or to Nothing.
    ''' </summary>
    Private m_FindRepGoToForm As frmFindRepGoTo
    ''' <summary>
    ''' An ArrayList stores items as Object. Under Option Strict On, reading a keyword back as a
    ''' String needs an explicit conversion such as CStr or DirectCast, and a wrong cast fails at
    ''' run time, not at compile time.
    ''' </summary>
    Private m_ArrSrchKeyword As System.Collections.ArrayList
    Private m_ArrRepKeyword As System.Collections.ArrayList
    Private m_ProgLabel As System.Windows.Forms.Label
    Private m_st As SubSystems.ST.SpellTime
    Private m_MRTFFileName As String
    Private m_isDictCleared As Boolean
    Private m_ModuleName As String
    ''' <summary>
    ''' m_RepGenMRTFDtTable starts as Nothing. Reading its Rows or Columns before a DataTable is
    ''' assigned throws a NullReferenceException.
    ''' </summary>
    Private m_RepGenMRTFDtTable As System.Data.DataTable
    ''' <summary>
    ''' m_IsIntialCalculatCallMade starts as False, so any step it guards is treated as not yet done
    ''' until the flag is set.
    ''' </summary>
    Private m_IsIntialCalculatCallMade As Boolean

#Region "SpellcheckNotifiers"
    ''' <summary>
    ''' _beforeLabelEdit starts as Nothing until assigned. Compared with = it equals "", but its
    ''' members cannot be called until it holds a string.
    ''' </summary>
    Private _beforeLabelEdit As String
#End Region

#End Region

End Class

Imports System.Drawing
Imports System.ComponentModel
Imports Crownwood.DotNetMagic.Common
Imports System.Timers
Imports BRADANOR_Product_Activation
Imports System.Net.Dns
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds designer-created components that are not controls. Dispose releases it only when it
    ''' was actually created, which is why the Nothing test in Dispose is needed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents NavigationWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MultiModuleSubscriptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer7 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Declared with the short type names Label and ToolStripMenuItem, which resolve through the
    ''' System.Windows.Forms import. They are the same types as the fully qualified declarations
    ''' above.
    ''' </summary>
    Friend WithEvents Label1 As Label
    Friend WithEvents ModificationHistoryToolStripMenuItem As ToolStripMenuItem

#End Region


    ''' <summary>
    ''' Dim at class level declares Private fields. Each of the three holds a separate frmModule
    ''' reference, and each must be tested for Nothing on its own before use.
    ''' </summary>
    Dim Module1Form As frmModule
    Dim Module2Form As frmModule
    Dim Module3Form As frmModule
    Dim NewOpenForm As frmNewOpen
    ''' <summary>
    ''' Starts at 0 until assigned, so code reading it earlier sees 0.
    ''' </summary>
    Private m_NodeID As Integer
    ''' <summary>
    ''' Both strings start as Nothing. The = operator treats Nothing like an empty string, but
    ''' String instance methods called on Nothing throw NullReferenceException.
    ''' </summary>
    Dim m_ModuleFormSelected As String
    Dim m_ModuleFormSelNodeText As String
    Dim m_TipofTheDayForm As frmTipoftheDay
    Private m_FilePathArg As String
    Private m_QuickStartGuideHTMPath As String
    ''' <summary>
    ''' Typed as the base Form, so any of the screen forms above can be stored here. Members
    ''' specific to a form need a cast before use.
    ''' </summary>
    Dim m_pForm As Form
    ''' <summary>
    ''' ArrayList stores items as Object, so elements need a cast when read back. The field is
    ''' Nothing until an instance is created, and calling Add before that throws.
    ''' </summary>
    Dim m_ModulesArr As ArrayList
    ''' <summary>
    ''' Public rather than Friend, so code outside the assembly can reach it. It is not WithEvents,
    ''' so its events can only be handled through AddHandler.
    ''' </summary>
    Public VideoForm As frmVideo

    Dim m_ProdTitle As String
    'Profile collecton variables

    Dim m_SelProfileID As Integer
    Dim m_SelProfileName As String
    ''' <summary>
    ''' Integer fields start at 0 and the Boolean at False until assigned. Code that reads them
    ''' before any assignment sees those defaults.
    ''' </summary>
    Dim m_DefProfileID As Integer
    Dim m_IsFirstEntryEver As Boolean
    ''' <summary>
    ''' Like m_ModulesArr, it holds untyped items and stays Nothing until an ArrayList is created.
    ''' </summary>
    Private m_TSButtonIdxArr As ArrayList
    ''' <summary>
    ''' Starts at 0 and is only changed by explicit assignment or increment.
    ''' </summary>
    Private m_ChildFormNumber As Integer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base class still disposes its window handle and child
        ' controls even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' may already be finalized and must not be touched. Only the base cleanup then runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Must run last and exactly once per call, because the base implementation tears down
            ' the form's handle and its child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

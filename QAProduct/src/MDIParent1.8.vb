#Region "Option Statements"

Option Strict On
Option Explicit On

#End Region

#Region "Imports statements"

Imports System
Imports DotNetMagic.Forms
Imports TD.SandBar
Imports DotNetMagic.Common
Imports DotNetMagic.Controls
Imports MAUtilities.clsGlobal
Imports clsMAStartup
Imports MAUtilities.clsCoreUtilities
Imports MAUtilities.clsMAUtilities
Imports MAUtilities.clsHdStyle
Imports MAUtilities.clsDefaultSettings
Imports MAUtilities.clsHeadersFtrs
Imports TD.SandDock
Imports System.IO
Imports System.Drawing.Printing
Imports TD.Util
Imports System.Text
Imports System.Threading
Imports Crownwood.Magic
Imports System.ComponentModel
Imports System.Windows.Forms
Imports MAUtilities.clsActivation.ActivationResultStatus
Imports MAUtilities.clsIMDFile
Imports MAUtilities.clsSubscriptionsDbFile
Imports MAUtilities.DimFieldSubscription
Imports MAUtilities.clsSubscriptions.SubType
Imports Microsoft.Win32
Imports System.Diagnostics
Imports MAUtilities
Imports System.Globalization
Imports System.Security.Principal
Imports System.Security.Cryptography

#End Region

Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

#Region "Misc Variables and Structures"

    Private Structure BtnModule
        Dim Name As String
        Dim Show As String
    End Structure

#End Region

#Region "Perform Preliminary Setup using Wizard"

    ''' <summary>
    ''' Opens the setup wizard as a modal dialog on an existing plan file rather than a new one, and
    ''' gives it this window so it can call back into the main form.
    ''' </summary>
    Private Sub PreliminarySetupWizardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreliminarySetupWizardToolStripMenuItem.Click
        'Perform Preliminary Setup using Wizard

        m_MPWizardForm = New frmMPWizard
        m_MPWizardForm.MDIParent1Form = Me
        m_MPWizardForm.isNewWizardFile = False
        ' Reuses the open main form's file object while that form exists and is not disposed, so
        ' the wizard and the form share one instance. Otherwise it builds a new object from
        ' NewOpenForm.IMDFilePath. If() evaluates lazily, so IsDisposed is only read when
        ' AssumptionForm is not Nothing.
        m_MPWizardForm.IMDFileInst = If(AssumptionForm Is Nothing = False, If(AssumptionForm.IsDisposed = False, AssumptionForm.IMDFileInst, New clsIMDFile(NewOpenForm.IMDFilePath)), New clsIMDFile(NewOpenForm.IMDFilePath))
        m_MPWizardForm.ShowDialog()

    End Sub

#End Region

#Region "Navigation Window"

    ''' <summary>
    ''' Does nothing until a main form has been assigned. The main form itself builds and shows the
    ''' panel.
    ''' </summary>
    Private Sub NavigationWindowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NavigationWindowToolStripMenuItem.Click
        'Navigation Window

        If AssumptionForm Is Nothing Then Exit Sub

        'View Navigation Window
        AssumptionForm.ViewNavigationWindow()

    End Sub

#End Region

#Region "Multi Module Subscribe"

    ''' <summary>
    ''' Only enables the timer. The subscription dialog then opens on the next tick, after this
    ''' click handler has returned.
    ''' </summary>
    Private Sub MultiModuleSubscriptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultiModuleSubscriptionToolStripMenuItem.Click
        'Multi Module Subscribe
        Timer7.Enabled = True
    End Sub

    ''' <summary>
    ''' Opens the subscription dialog once per menu click and then refreshes the interface if a
    ''' module was activated. EasyInterfaceForm must already be set; the shared file and database
    ''' objects are read from it.
    ''' </summary>
    Private Sub Timer7_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer7.Tick
        ' Disabling the timer first matters because ShowDialog keeps pumping messages. A timer
        ' left running would tick again and stack up further dialogs.
        Timer7.Enabled = False

        'declare mod subscribe form
        Dim ModuleSubscrForm As New ModuleActivationMultiForm
        'pass parent form info
        ModuleSubscrForm.MdiParentForm = Me 'this is neeeded so the form will appear in center of main form
        'pass IMD file object to form
        ModuleSubscrForm.IMDFileInst = Me.EasyInterfaceForm.IMDFileInst 'this is needed to access the Evaluation report settings of IMD file
        ' Passes the same subscription database object the interface form uses, so any activation
        ' made in the dialog is visible to that form afterwards.
        ModuleSubscrForm.SubsDbFileInst = Me.EasyInterfaceForm.SubsDbFileInst
        'show Module Activation form
        ModuleSubscrForm.ShowDialog()

        ' The interface is rebuilt only when the dialog reports a new activation. Cancelling or
        ' failing in the dialog leaves the current layout untouched.
        If ModuleSubscrForm.JustActivated = True Then
            Me.TmpMainPanel.Visible = True
            Me.ProgressBarPanel.Visible = True
            ' The overlay and progress label are painted before the rebuild. UpdateEasyInterface
            ' runs on the UI thread and blocks painting until it returns, so without this refresh
            ' the overlay would not appear. Both panels are hidden again afterwards.
            Me.ProgressBarLabel.Refresh()
            Me.EasyInterfaceForm.UpdateEasyInterface()
            Me.TmpMainPanel.Visible = False
            Me.ProgressBarPanel.Visible = False
        End If
    End Sub

#End Region

#Region "Menu Item - View"

    ''' <summary>
    ''' Raised by the main form during long operations. Refresh forces the new text to paint
    ''' immediately, because the caller is still busy on the UI thread and normal painting would
    ''' wait until it finished.
    ''' </summary>
    Private Sub AssumptionForm_UpdateProgressMsg(ByVal strMsg As String) Handles AssumptionForm.UpdateProgressMsg

        Label1.Text = strMsg
        Label1.Refresh()

    End Sub

#End Region

#Region "Modification History"

    Private Sub ModificationHistoryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModificationHistoryToolStripMenuItem.Click

        'declare variable for form
        Dim EvalMsgForm As New frmEvalMsgBox
        ' The dialog is given a file name rather than text, so it loads the change log itself.
        ' Passing Me as owner keeps the dialog above the main window.
        EvalMsgForm.msgFile = "ModifLog.rtf"
        EvalMsgForm.MDIParent1Form = Me
        EvalMsgForm.ShowDialog(Me)

    End Sub


#End Region

#Region "Product Activation"

    ''' <summary>
    ''' Signature for callbacks that receive an activation result status together with a message
    ''' text.
    ''' </summary>
    Public Delegate Sub DblChkHandler(ByVal ActivationResult As BRADANOR_Product_Activation.clsActivation.ActivationResultStatus, ByVal rtnMsg As String)

#End Region

End Class

    Module Module1


#Region "Public Declarations"
        ''' <summary>
        ''' Upper bound on how many recently opened files are kept in the recent list.
        ''' </summary>
        Public Const TotalNoOfRecentFiles As Integer = 5


#Region "Structures"

        ''' <summary>
        ''' Holds one version code string per edition; each field matches a ProductEdition member of
        ''' the same name.
        ''' </summary>
        Public Structure VCodeInfo

            Public Professional As String
            Public Enterprise As String
            Public Consultant As String
            Public ConsultantAuthor As String

        End Structure
        ''' <summary>
        ''' Groups application-wide identity data: title, version code, current edition, the
        ''' per-edition codes and the year version text.
        ''' </summary>
        Public Structure AppInfo

            Dim AppTitle As String
            Dim VersionCode As String
            Dim CurProdEdition As ProductEdition
            Dim VerCodeInfo As VCodeInfo
            Dim YearVersion As String

        End Structure

        Public Structure DefaultFont

            Public typeface As String
            Public PointSize As Integer
            Public style As Integer
            Public Color As Color

        End Structure

        ''' <summary>
        ''' Formatting for one text element: visibility, colours held as Long values, font face and
        ''' size, emphasis flags and an integer alignment.
        ''' </summary>
        Public Structure Settings

            Public Display As Boolean
            Public Ignore As Boolean
            Public BackColor As Long
            Public ForeColor As Long
            Public BOLD As Boolean
            Public ITALIC As Boolean
            Public Font As String
            Public SIZE As Integer
            Public STRIKE As Boolean
            Public Underline As Boolean
            Public Align As Integer

        End Structure

        Public Structure PlanSettings

            Public AnswersOnly As Boolean
            Public KeepGoing As Boolean
            Public TOC As Boolean
            Public Frames As Boolean
            Public PageBreaks As Integer
            Public HTML As Boolean

        End Structure

        ''' <summary>
        ''' Per-element settings for a plan: section, question header, question text, contents
        ''' entries and heading, and answers, together with the plan-wide options.
        ''' </summary>
        Public Structure PlanStyle

            Public Section As Settings
            Public QuestionHeader As Settings
            Public QuestionText As Settings
            Public TOC As Settings
            Public TOC_Heading As Settings
            Public Answers As Settings
            Public PlanSettings As PlanSettings

        End Structure

        ''' <summary>
        ''' Settings for heading levels 1 through 9 plus the contents entries and heading, alongside
        ''' the same plan-wide options as PlanStyle.
        ''' </summary>
        Public Structure PlanHDStyle

            Public Heading1 As Settings
            Public Heading2 As Settings
            Public Heading3 As Settings
            Public Heading4 As Settings
            Public Heading5 As Settings
            Public Heading6 As Settings
            Public Heading7 As Settings
            Public Heading8 As Settings
            Public Heading9 As Settings
            Public TOC As Settings
            Public TOC_Heading As Settings
            Public PlanSettings As PlanSettings

        End Structure

#End Region

        Public Enum ProductEdition

            Professional
            Enterprise
            Consultant
            ConsultantAuthor

        End Enum
        ''' <summary>
        ''' Selected by assembly name in Main. Products without their own member run as QA.
        ''' </summary>
        Public Enum ProductType
            QA
            MP
            PM
            EXITPLANNER
            BT
            CN
        End Enum
        ''' <summary>
        ''' None is -1 so that it lies outside the 1 to 3 range used by the active modes.
        ''' </summary>
        Public Enum SearchMode
            None = -1
            Find = 1
            Replace = 2
            ReplaceAll = 3
        End Enum
        Public Enum ExportFileSelection
            RTF = 1
            HTML = 2
            PDF = 3
        End Enum
        Public Enum MergeOption
            OntheFly = 1
            UsingMasterRTF = 2
        End Enum

#End Region

#Region "Public Variables"

        Public FindRepGoToFormLoc As Point
        Public MyAppInfo As AppInfo
        Public Piracy As PiracyDotNET.Piracy
        Public IsDemoVersion As Boolean
        Public IsAlreadyRegistered As Boolean
        Public VersionCode As String
        Public GlobalINIInst As clsGlobalINI
        ''' <summary>
        ''' One shared INI reader and writer; Main uses it on the decrypted settings copy.
        ''' </summary>
        Public INIAcc As INIAccess = New INIAccess
        ''' <summary>
        ''' Default left and right margins, in pixels. Top and bottom start at zero.
        ''' </summary>
        Public LeftMarginPixels As Integer = 70
        Public RightMarginPixels As Integer = 70
        Public TopMarginPixels As Integer
        Public BottomMarginPixels As Integer
        ''' <summary>
        ''' Main writes decrypted settings copies here under a new GUID name and deletes each one
        ''' once it has been checked.
        ''' </summary>
        Public Decrypted_FileDir As String = My.Computer.FileSystem.SpecialDirectories.Temp
        Public TmpRTFSavedPath As String = My.Computer.FileSystem.SpecialDirectories.Temp

#Region "Word Variables"

#Region "Document Settings"

        Public DefFont As DefaultFont
        Public PlanSet As PlanStyle
        Public PlanHDSet As PlanHDStyle
#End Region
#End Region


#Region "Piracy Related"

        ''' <summary>
        ''' Main sets this to True before choosing file names, which makes every product branch pick
        ''' the file name with the NPSettings prefix.
        ''' </summary>
        Public IsNewPiracy As Boolean
#End Region

#Region "Constants"

        ''' <summary>
        ''' True only when a file named AuthorMode.txt sits next to the executable; Main checks this
        ''' at startup.
        ''' </summary>
        Public gbShowButton As Boolean

#Region "Word Constants"

        Public Const WordAppLeft As Integer = 0
        Public Const WordAppTop As Integer = 0

#Region "Size Settings"


        Public Const WordAppWidth As Integer = 400
        Public Const WordAppHeight As Integer = 150

#End Region

#End Region

#End Region

#Region "File Names"

        ''' <summary>
        ''' Set by Main from the assembly name. Main stops with an error when no product branch
        ''' assigns it.
        ''' </summary>
        Public PSettingsINIFileName As String
        Public SettingsINIFileName As String

        ''' <summary>
        ''' Extension of this product's documents. Main refuses a command-line file whose name does
        ''' not end with it.
        ''' </summary>
        Public ProdFileExt As String
        Public ProdHelpFile As String
        Public ProdQGuide As String
        Public ProdSplashFName As String
        Public ProdMainIconFName As String
        Public ProdSampleManualPDF As String

#End Region

#Region "File Paths"
        Public IMDClientDetailsDtTable As DataTable
        Public GINIConsultantDetailsDtTable As DataTable
        Public GINICompanyDetailsDtTable As DataTable
        Public TerminologyDtTable As DataTable
#End Region


#Region "Product Type"

        ''' <summary>
        ''' Defaults to QA. Only the ExitPlanner, BT, MP and CN branches in Main change it.
        ''' </summary>
        Public gbProdType As ProductType


#End Region

#Region "Excel Version Variable"

        ''' <summary>
        ''' Each holds 0 to 3 as returned by iCheck_Office_Version_Installed, where 0 means the
        ''' application was not found.
        ''' </summary>
        Public excelVersion As Integer

        Public wordVersion As Integer

        Public pptVersion As Integer
#End Region

#End Region

#Region "Main Starting Point of Application"

        <STAThread()> _
        Public Sub Main(ByVal args() As String)
            ' Any exception thrown during startup, including a deliberate throw below, is caught
            ' at the end of this method and shown as a message box, after which the process ends.
            Try

                'Check if there is already an instance of the app
                If PrevAppInstanceExists() Then Exit Sub

                'TRying to fix bug where it corrupts the exe (sometimes at START UP it crashes and corrupts the exe)
                AdjustExecutables()

                'This is used to show or hide the author Button on Navigation Bar
                gbShowButton = File.Exists(Path.Combine(Application.StartupPath, "AuthorMode.txt"))

                ' Set before the product branches because each branch reads it to choose its
                ' settings file name.
                IsNewPiracy = True

                ' Each lookup reads the registry once at startup and stores a 0 to 3 code for
                ' later use.
                excelVersion = iCheck_Office_Version_Installed("\Excel.Application\CurVer")

                wordVersion = iCheck_Office_Version_Installed("\Word.Application\CurVer")

                pptVersion = iCheck_Office_Version_Installed("\PowerPoint.Application\CurVer")

                gbProdType = ProductType.QA
                ' Names are matched exactly with =. An assembly name not listed here leaves every
                ' file name as Nothing, which the check after the branches turns into an
                ' exception.
                If My.Application.Info.AssemblyName = "OHS" Then

#Region "Product naming"

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_OHS.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_OHS.ini"
                    End If
                    SettingsINIFileName = "Settings_OHS.ini"

                    ProdFileExt = ".hsp"
                    ProdHelpFile = "Help_OHS.pdf"
                    ProdQGuide = "Quickstart_OHS.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "Under-construction.ico"

                    ProdSampleManualPDF = "SampleManual_OHS.pdf"

#End Region

                ElseIf My.Application.Info.AssemblyName = "QA" Then
                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_QA.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_QA.ini"
                    End If
                    SettingsINIFileName = "Settings_QA.ini"

                    ProdFileExt = ".qaf"
                    ProdHelpFile = "Help_QA.pdf"
                    ProdQGuide = "Quickstart_QA.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "14.ico"

                    ProdSampleManualPDF = "SampleManual_QA.pdf"

                ElseIf My.Application.Info.AssemblyName = "EP" Then

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_EP.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_EP.ini"
                    End If

                    SettingsINIFileName = "Settings_EP.ini"

                    ProdFileExt = ".enp"
                    ProdHelpFile = "Help_EP.pdf"
                    ProdQGuide = "Quickstart_EP.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "HP-Network.ico"

                    ProdSampleManualPDF = "SampleManual_EP.pdf"

                    ' The GUID file name keeps this temporary plain-text copy from colliding with
                    ' any other file in the temp folder.
                    Dim uniqueDecryptExtraFName As String = System.Guid.NewGuid.ToString()
                    'Check & Update yearversion (72 Change)
                    If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then _
                   Throw New Exception("File Decryption failed!")

                    ' The year value is read from the decrypted copy, never from the encrypted
                    ' original. A missing key yields the empty default, and CInt then throws,
                    ' which ends startup through the Catch below.
                    Dim curYearVersion = CInt(INIAcc.INIRead(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", ""))
                    ' Only a stored year below the threshold is rewritten, here with today's year.
                    ' The copy is then re-encrypted over the original file, so the change persists
                    ' and later starts skip this branch.
                    If curYearVersion < 2012 Then
                        INIAcc.INIWrite(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", CStr(DateTime.Today.Year))
                        If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", Application.StartupPath & "\" & PSettingsINIFileName) Then _
                        Throw New Exception("File Encryption failed!")
                    End If

                    ' Deletes the decrypted copy on both paths. A failed encryption throws before
                    ' this line, so in that case this line is never reached.
                    If IO.File.Exists(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then Kill(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini")
                ElseIf My.Application.Info.AssemblyName = "EM" Then

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_EM.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_EM.ini"
                    End If
                    SettingsINIFileName = "Settings_EM.ini"

                    ProdFileExt = ".emp"
                    ProdHelpFile = "Help_EM.pdf"
                    ProdQGuide = "Quickstart_EM.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "report_dis_48x48.ico"


                    ProdSampleManualPDF = "SampleManual_EM.pdf"

                ElseIf My.Application.Info.AssemblyName = "FRD" Then

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_FRD.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_FRD.ini"
                    End If

                    SettingsINIFileName = "Settings_FRD.ini"

                    ProdFileExt = ".frd"
                    ProdHelpFile = "Help_FRD.pdf"
                    ProdQGuide = "Quickstart_FRD.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "businessmen.ico"

                    ProdSampleManualPDF = "SampleManual_FRD.pdf"


                ElseIf My.Application.Info.AssemblyName = "InfoMemWriter" Then

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_IM.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_IM.ini"

                    End If

                    SettingsINIFileName = "Settings_IM.ini"

                    ProdFileExt = ".rwe"
                    ProdHelpFile = "Help_IM.pdf"
                    ProdQGuide = "Quickstart_IM.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "Anchor6.ico"

                    ProdSampleManualPDF = "SampleManual_IM.pdf"

                    ' Same decrypt, check and re-encrypt sequence as above, except that this
                    ' product writes a fixed year instead of the current one.
                    Dim uniqueDecryptExtraFName As String = System.Guid.NewGuid.ToString()
                    'Check & Update yearversion (72 Change)
                    If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then _
                    Throw New Exception("File Decryption failed!")
                    ' The key read is the same [etc] "Year Version" entry checked by the other
                    ' products.
                    Dim curYearVersion = CInt(INIAcc.INIRead(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", ""))
                    If curYearVersion < 2013 Then
                        INIAcc.INIWrite(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", CStr(2013))
                        If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", Application.StartupPath & "\" & PSettingsINIFileName) Then _
                        Throw New Exception("File Encryption failed!")
                    End If

                    If IO.File.Exists(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then Kill(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini")

                ElseIf My.Application.Info.AssemblyName = "ExitPlanner" Then
                    ' ExitPlanner is one of the four products that set their own type.
                    gbProdType = ProductType.EXITPLANNER


                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_EXIT.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_EXIT.ini"
                    End If

                    SettingsINIFileName = "Settings_EXIT.ini"

                    ProdFileExt = ".xit"
                    ProdHelpFile = "Help_EXIT.pdf"
                    ProdQGuide = "Quickstart_EXIT.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "close_48x48.ico"

                    ProdSampleManualPDF = "SampleManual_EXIT.pdf"


                ElseIf My.Application.Info.AssemblyName = "BT" Then
                    gbProdType = ProductType.BT

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_BT.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_BT.ini"
                    End If

                    SettingsINIFileName = "Settings_BT.ini"

                    ProdFileExt = ".btk"
                    ProdHelpFile = "Help_BT.pdf"
                    ProdQGuide = "Quickstart_BT.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "44_32x32.ico"

                    ProdSampleManualPDF = "SampleManual_BT.pdf"

                    'This is added to account for the case after the first of the yr and someone has an older PSet ini file
                    Dim uniqueDecryptExtraFName As String = System.Guid.NewGuid.ToString()
                    'Check & Update yearversion (72 Change)
                    If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then _
                    Throw New Exception("File Decryption failed!")

                    Dim curYearVersion = CInt(INIAcc.INIRead(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", ""))
                    If curYearVersion < 2012 Then
                        INIAcc.INIWrite(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", CStr(DateTime.Today.Year))
                        If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", Application.StartupPath & "\" & PSettingsINIFileName) Then _
                        Throw New Exception("File Encryption failed!")
                    End If

                    If IO.File.Exists(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then Kill(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini")

                ElseIf My.Application.Info.AssemblyName = "PP" Then

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_PP.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_PP.ini"
                    End If

                    SettingsINIFileName = "Settings_PP.ini"

                    ProdFileExt = ".ppf"
                    ProdHelpFile = "Help_PP.pdf"
                    ProdQGuide = "Quickstart_PP.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "user_add_48.ico"

                    ProdSampleManualPDF = "SampleManual_PP.pdf"

                ElseIf My.Application.Info.AssemblyName = "MP" Then

                    gbProdType = ProductType.MP

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_MP.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_MP.ini"
                    End If
                    SettingsINIFileName = "Settings_MP.ini"

                    ProdFileExt = ".pln"
                    ProdHelpFile = "Help_MP.pdf"
                    ProdQGuide = "Quickstart_MP.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "book_edit.ico"

                    ProdSampleManualPDF = "SampleManual_MP.pdf"

                    ' Same sequence again, but a stale value is replaced with a fixed year given
                    ' as a string literal.
                    Dim uniqueDecryptExtraFName As String = System.Guid.NewGuid.ToString()
                    'Check & Update yearversion (72 Change)
                    If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then _
                    Throw New Exception("File Decryption failed!")
                    Dim curYearVersion = CInt(INIAcc.INIRead(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", ""))
                    If curYearVersion < 2013 Then
                        INIAcc.INIWrite(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", "2013")
                        If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", Application.StartupPath & "\" & PSettingsINIFileName) Then _
                        Throw New Exception("File Encryption failed!")
                    End If

                    If IO.File.Exists(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then Kill(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini")

                ElseIf My.Application.Info.AssemblyName = "CN" Then

                    gbProdType = ProductType.CN

                    If IsNewPiracy = False Then
                        PSettingsINIFileName = "PSettings_CN.ini"
                    Else
                        PSettingsINIFileName = "NPSettings_CN.ini"

                    End If


                    SettingsINIFileName = "Settings_CN.ini"

                    ProdFileExt = ".cnn"
                    ProdHelpFile = "Help_CN.pdf"
                    ProdQGuide = "Quickstart_CN.pdf"

                    ProdSplashFName = "logo.jpg"
                    ProdMainIconFName = "Anchor12.ico"

                    ProdSampleManualPDF = "SampleManual_CN.pdf"

                    ' Same sequence with a fixed year, as in the InfoMemWriter branch.
                    Dim uniqueDecryptExtraFName As String = System.Guid.NewGuid.ToString()
                    'Check & Update yearversion (72 Change)
                    If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then _
                    Throw New Exception("File Decryption failed!")
                    Dim curYearVersion = CInt(INIAcc.INIRead(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", ""))
                    If curYearVersion < 2013 Then
                        INIAcc.INIWrite(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", "etc", "Year Version", CStr(2013))
                        If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini", Application.StartupPath & "\" & PSettingsINIFileName) Then _
                        Throw New Exception("File Encryption failed!")
                    End If

                    If IO.File.Exists(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini") Then Kill(Decrypted_FileDir & "\" & uniqueDecryptExtraFName & ".ini")

                End If

                'Check INI File name cannot be nothing
                If String.IsNullOrEmpty(PSettingsINIFileName) Then
                    Throw New Exception

                End If

                'use splash screen as primary form
                Dim mySplashForm As New SplashScreen()
                ' The comparison on the next line uppercases both sides, so an extension check on
                ' a file named PLAN.PLN against .pln passes. A mismatch shows an error and exits
                ' before any window is created.
                Dim stPath As String = Module1.GetFilePathFromArg(args)
                If Not String.IsNullOrEmpty(stPath) Then
                    If stPath.ToUpper.EndsWith(Module1.ProdFileExt.ToUpper) Then
                        ' Handing the path to the splash form lets the file be opened once startup
                        ' completes. With no arguments the path is empty and nothing is set.
                        mySplashForm.FilePathArg = stPath
                    Else
                        MessageBox.Show("This file extension is not supported by this application.", "BRADANOR Business Systems", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
                'pass forms to each other
                mySplashForm.MDIParent1Form = New MDIParent1(Module1.PSettingsINIFileName)

                'display form
                Application.Run(mySplashForm)

            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error in Main", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Sub


        ''' <summary>
        ''' Finishes an update that left executables with a .tmp suffix. GetFileNameWithoutExtension
        ''' strips only the final suffix, so RunProductUpdate.EXE.tmp is copied over
        ''' RunProductUpdate.EXE and the .tmp file is then deleted.
        ''' </summary>
        Private Sub AdjustExecutables()
            'Check for RunProductUpdate.Exe.tmp or BRADANOR Client Updater.exe.tmp 
            'If there is then rename it properly
            Dim ProdUpdtTmpFName = Path.Combine(Application.StartupPath, "RunProductUpdate.EXE.tmp")
            Dim CliUpdtTmpFName = Path.Combine(Application.StartupPath, "BRADANOR ClientUpdater.exe.tmp")
            If (IO.File.Exists(ProdUpdtTmpFName) Or IO.File.Exists(CliUpdtTmpFName)) Then
                ' Without administrator rights nothing is changed, and the .tmp files remain to be
                ' handled on a later start.
                If IsRunAsAdmin() Then
                    ' Waits one second before copying over the target executables.
                    Threading.Thread.Sleep(1000)
                    If IO.File.Exists(ProdUpdtTmpFName) Then
                        ' The overwrite flag replaces an existing executable; the .tmp file is
                        ' deleted only after the copy succeeds.
                        IO.File.Copy(ProdUpdtTmpFName, Path.Combine(Application.StartupPath, Path.GetFileNameWithoutExtension(ProdUpdtTmpFName)), True)
                        IO.File.Delete(ProdUpdtTmpFName)
                    End If
                    If IO.File.Exists(CliUpdtTmpFName) Then
                        IO.File.Copy(CliUpdtTmpFName, Path.Combine(Application.StartupPath, Path.GetFileNameWithoutExtension(CliUpdtTmpFName)), True)
                        IO.File.Delete(CliUpdtTmpFName)
                    End If

                End If
            End If
        End Sub

        ''' <summary>
        ''' Tests whether the current Windows identity belongs to the built-in Administrators role.
        ''' Under UAC this is only true in an elevated process.
        ''' </summary>
        Private Function IsRunAsAdmin() As Boolean
            Dim wi = WindowsIdentity.GetCurrent
            Dim wp As New WindowsPrincipal(wi)

            Return wp.IsInRole(WindowsBuiltInRole.Administrator)

        End Function

        ''' <summary>
        ''' Returns the last command-line argument, or an empty string when there are none. Earlier
        ''' arguments are ignored, so with arguments "a" and "b.pln" the result is "b.pln".
        ''' </summary>
        Private Function GetFilePathFromArg(ByVal args() As String) As String
            Dim sArg As String = String.Empty
            For Each arg As String In args
                sArg = arg
            Next
            Return sArg
        End Function
        ''' <summary>
        ''' Looks for another process with the same name. When one is found, its window is restored
        ''' and brought forward and True is returned, which makes Main exit. True is returned even
        ''' when that process has no main window handle.
        ''' </summary>
        Private Function PrevAppInstanceExists() As Boolean

            'check if previous instance of same process
            Dim ThisPrevProc As Process = Win32Helper.GetRunningInstance(System.Diagnostics.Process.GetCurrentProcess.ProcessName)

            If Not ThisPrevProc Is Nothing Then

                'get the window handle
                Dim hWnd As IntPtr = ThisPrevProc.MainWindowHandle

                'if the window is minimized its handle will be 0
                If Not (IntPtr.Zero.Equals(hWnd)) Then

                    'restore the window
                    Win32Helper.ShowWindow(hWnd, 9)
                    Win32Helper.SetForegroundWindow(hWnd)
                End If

                Return True
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Opens the product's help PDF with whatever program the shell associates with PDFs. If
        ''' the file is missing next to the executable, nothing happens and no message is shown.
        ''' </summary>
        Public Sub LaunchHelpPDF()
            If File.Exists(Application.StartupPath & "\" & Module1.ProdHelpFile) Then
                OpenDocument(Application.StartupPath & "\" & Module1.ProdHelpFile)
            End If
        End Sub

        ''' <summary>
        ''' Same as LaunchHelpPDF but for the sample manual file chosen in Main.
        ''' </summary>
        Public Sub LaunchSampleManualPDF()
            If File.Exists(Application.StartupPath & "\" & Module1.ProdSampleManualPDF) Then
                OpenDocument(Application.StartupPath & "\" & Module1.ProdSampleManualPDF)
            End If
        End Sub

        ''' <summary>
        ''' Opens a document with the program the system associates with it and returns the process
        ''' started, if any. Mono starts no document through the shell (it throws "Access denied"):
        ''' on Unix the desktop's opener, xdg-open, is given the file, its backslashes made slashes.
        ''' </summary>
        Public Function OpenDocument(ByVal FilePath As String) As Process
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Return Process.Start("xdg-open", """" & FilePath.Replace("\", "/") & """")
            End If
            Return Process.Start(FilePath)
        End Function

        ''' <summary>
        ''' Used to get the desired RGB from 3 RGB values in one long number
        ''' </summary>
        ''' <param name="RGBval">long number which contains 3 rgb values</param>
        ''' <param name="Num">specify which, e.g. '1' means least significant rgb</param>
        Public Function GetRGB(ByVal RGBval As Long, ByVal Num As Integer) As Integer
            ' Accepts Num from 1 to 3 and values from 0 to 16777215, which is three bytes.
            ' Dividing by 256^(Num-1) shifts the wanted byte to the bottom, and And 255 keeps it.
            ' For example, 1193046 (hex 123456) with Num 2 gives 1193046 \ 256 = 4660, and 4660
            ' And 255 = 52 (hex 34). Any out-of-range input returns -1.
            If Num > 0 And Num < 4 And RGBval > -1 And RGBval < 16777216 Then _
                GetRGB = CInt(RGBval \ CLng(256 ^ (Num - 1)) And 255) _
            Else _
                GetRGB = -1
        End Function

        ''' <summary>
        ''' Opens the CurVer key under HKEY_CLASSES_ROOT read-only and reads its default value, the
        ''' one with an empty name. The patterns are tried in order and the first match decides the
        ''' code. A missing key returns 0.
        ''' </summary>
        Public Function iCheck_Office_Version_Installed(ByVal subKeyStr As String) As Integer
            'this function returns:
            '0=no office installed
            '1=Office 2000,XP or 2003
            '2=Office 2007
            '3=Office 2010 or higher

            Dim subKey As Microsoft.Win32.RegistryKey = Nothing
            Dim KeyName As String = String.Empty
            Dim KeyVersion As String = String.Empty
            Dim VerPatternA, VerPatternB, VerPatternC As String
            Dim iRtn As Integer
            VerPatternA = "[8-9]$"
            VerPatternB = "[10-12]$"
            VerPatternC = "[14]$"
            iRtn = 0

            Try
                ' A subKeyStr that does not exist gives Nothing here, not an exception, and the
                ' check below returns 0 for it. The leading \ is dropped, as Mono's registry
                ' throws on a key name that starts with one.
                subKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(subKeyStr.TrimStart("\"c), False)

                If subKey Is Nothing Then
                    iRtn = 0
                    Return iRtn
                End If

                KeyVersion = CStr(subKey.GetValue(KeyName))


                If System.Text.RegularExpressions.Regex.IsMatch(KeyVersion, VerPatternA) Then
                    iRtn = 1
                    Return iRtn
                End If

                If System.Text.RegularExpressions.Regex.IsMatch(KeyVersion, VerPatternB) Then
                    iRtn = 2
                    Return iRtn
                End If

                If System.Text.RegularExpressions.Regex.IsMatch(KeyVersion, VerPatternC) Then
                    iRtn = 3
                    Return iRtn
                End If
                ' The last two patterns also map to code 3, the highest code this method returns.
                If System.Text.RegularExpressions.Regex.IsMatch(KeyVersion, "[15]$") Then
                    iRtn = 3
                    Return iRtn
                End If

                If System.Text.RegularExpressions.Regex.IsMatch(KeyVersion, "[16]$") Then
                    iRtn = 3
                    Return iRtn
                End If


                ' A value that matches no pattern counts as not installed.
                iRtn = 0
                Return iRtn

            Catch ex As Exception
                ' Any registry or conversion error is shown to the user and then treated as not
                ' installed (0).
                MsgBox(ex.ToString)
                iRtn = 0
                Return iRtn
            Finally
                ' Finally runs even on the early Returns above, so an opened key is always closed.
                If Not subKey Is Nothing Then
                    subKey.Close()
                End If
            End Try
            Return iRtn
        End Function

        ''' <summary>
        ''' Builds a two-character key. Each character comes from a random non-zero byte taken
        ''' modulo the 36-character alphabet. For example, byte 40 gives index 4, which is "E", and
        ''' byte 200 gives 200 mod 36 = 20, which is "U".
        ''' </summary>
        Public Function GetUniqueKey() As String
            Dim maxSize As Integer = 2
            'size the array to hold the alphabet.
            Dim chars(36) As Char
            Dim alphabet As String
            alphabet = "ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890"

            'Assign Chars
            chars = alphabet.ToCharArray()
            Dim data(maxSize - 1) As Byte

            'create a StringBuilder object to hold to password
            Dim UniqueKey As StringBuilder

            'create a new instance of the RNGCryptoServiceProvider
            Do
                ' The builder is recreated on every pass so that a rejected attempt leaves no
                ' characters behind.
                UniqueKey = New StringBuilder()
                Dim provider As New RNGCryptoServiceProvider()

                'fill the array with a random value.
                provider.GetNonZeroBytes(data)
                Dim size As Integer = 0
                Dim idx As Integer = 0

                For Each b As Byte In data
                    'Append random passwordCharacter based on the size and contents of the array.
                    UniqueKey.Append(chars.GetValue(b Mod chars.Length))

                Next
            Loop While IsNumeric(UniqueKey.ToString().Substring(0, 1))

            Return UniqueKey.ToString()
        End Function

#End Region

    End Module

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        '<summary>
        'Returns the cached ResourceManager instance used by this class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' Creates the resource manager for QAProduct.Resources on first access and caches
                ' it for every later call.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("QAProduct.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '<summary>
        'Overrides the current thread's CurrentUICulture property for all
        'resource lookups using this strongly typed resource class.
        '</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                ' Stays Nothing unless set. Lookups through this class then follow the thread's
                ' current UI culture.
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property
    End Module
End Namespace

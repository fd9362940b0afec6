Option Strict Off
Option Explicit On

Imports BRADANOR_Product_Activation
Imports System.Drawing
Imports System.IO
Imports System
Imports SpreadsheetGear
Imports System.Data.OleDb
Imports Microsoft.Office.Interop

Partial Public Class MDIParent1
    Inherits Crownwood.DotNetMagic.Forms.DotNetMagicForm

    'this keeps track of which profile is selected

    'this holds the SelProfileName

    'this will keep track if it is the first entry into the application ever or not

    ''' <summary>
    ''' Runs only for ProductType.CN. It starts the translator with "/check" and waits for it to
    ''' finish. An exit code of 1 means the database needs updating, so the same executable is run
    ''' again with no arguments and waited on. A missing executable only shows a message, and the
    ''' caller carries on regardless.
    ''' </summary>
    Private Sub ExecTranslator()

        Dim prog As Process
        Dim exeFile As Object

        ' Every other product type returns here at once, so callers may call this unconditionally.
        If gbProdType <> ProductType.CN Then Exit Sub

        exeFile = Application.StartupPath & "\Translator\" & "AutoTranslator.exe"

        If File.Exists(exeFile) = False Then
            MsgBox("Can not run auto translator. " & vbNewLine & "File " & exeFile & " is missing.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The loop below blocks the UI thread until the check run has finished, because HasExited
        ' is only true once WaitForExit has returned.
        prog = Process.Start(exeFile, "/check")

        Do
            prog.WaitForExit()
        Loop Until prog.HasExited

        ' Only exit code 1 triggers the update run; 0 and any other code skip it silently.
        If prog.ExitCode = 1 Then
            MsgBox("Please wait whilst we update your database.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Process")

            ' The second run gets no arguments and also blocks until it ends, after the user has
            ' dismissed the wait message.
            prog = Process.Start(exeFile)

            Do
                prog.WaitForExit()
            Loop Until prog.HasExited
        End If

    End Sub
	
	''' <summary>
	''' Shows the new/open dialog on tab InitTabPageIndex. On OK with a template chosen, it creates
	''' the plan by copying the template, collects client details for consultant editions, runs the
	''' MP wizard and handles sample text. Then, for both new and opened plans, it closes child
	''' windows, sets menu visibility, records the recent file, converts the database if needed,
	''' checks client details, upgrades the schema per product type, picks a profile and opens a
	''' view. The Exit Sub returns inside return before the cleanup label.
	''' </summary>
	Private Sub ShowNewOpenPlan(ByVal InitTabPageIndex As Integer)
        Dim LastAccFilePath As String = String.Empty
		Dim DBConversionInst As clsDBConversion = Nothing
		Dim DBConvWizardForm As frmDBConvWizard = Nothing
		Dim Dt As DataTable
        Dim RecentFilesListBox As ListBox
        Dim SelProfileID As Integer
        Dim SelProfileName As String
        Dim UserDetailsInst As clsUserDetails = Nothing
        Dim MPWizardInst As clsIMDFile = Nothing

        ' The previous dialog's path is copied before the field is replaced, and passed on as the
        ' initial path below.
        If NewOpenForm IsNot Nothing Then
			LastAccFilePath = NewOpenForm.IMDFilePath
            NewOpenForm = Nothing
		End If
        NewOpenForm = New frmNewOpen
        NewOpenForm.MDIParent1Form = Me
        ' A path argument (the plan the program was started with) is taken once as the existing
        ' plan the dialog would have returned: the dialog is not shown and the plan is opened.
        Dim PathArg As String = m_FilePathArg
        m_FilePathArg = String.Empty

        NewOpenForm.InitTabPageIndex = InitTabPageIndex
		NewOpenForm.IMDFilePath = If(String.IsNullOrEmpty(PathArg), LastAccFilePath, PathArg)
		If Not String.IsNullOrEmpty(PathArg) OrElse NewOpenForm.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' A non-empty template path means the user asked for a new plan. An empty one means an
            ' existing file was picked, and creation is skipped.
            If Not String.IsNullOrEmpty(NewOpenForm.IMDTemplateFilePath) Then
                ' The translator runs before the template copy; for non-CN products it returns
                ' immediately.
                ExecTranslator()
                ' Overwrite is True, so choosing the name of an existing plan replaces that file
                ' with a fresh template copy.
                File.Copy(NewOpenForm.IMDTemplateFilePath, NewOpenForm.IMDFilePath, True)

                ' The two branches below do the same work; they differ only in where the edition
                ' comes from: m_ActivationInst when IsNewPiracy is set, otherwise MyAppInfo.
                If IsNewPiracy Then
                    If (m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant) Or _
                        (m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor) Then
                        'the if is the national, state or site copy
                        If UserDetailsInst IsNot Nothing Then UserDetailsInst = Nothing
                        UserDetailsInst = New clsUserDetails
                        ' Runs on the freshly copied file, before the client details form is
                        ' shown.
                        UserDetailsInst.CheckClientDetailsAndDelete(New clsIMDFile(NewOpenForm.IMDFilePath))

                        If m_ClientDetailsForm IsNot Nothing Then m_ClientDetailsForm = Nothing
                        m_ClientDetailsForm = New frmClientDetails
                        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Client
                        m_ClientDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ClientDetailsForm.IMDFileInst = New clsIMDFile(NewOpenForm.IMDFilePath)
                        m_ClientDetailsForm.IsFromFileNew = True
                        m_ClientDetailsForm.MDIParent1Form = Me
                        m_ClientDetailsForm.ShowDialog()
                        ' Any result other than OK deletes the new file and returns, so no menus,
                        ' recent-file entry, conversion or view follow.
                        If m_ClientDetailsForm.FormDispType <> frmClientDetails.FormDisposeType.OK Then
                            File.Delete(NewOpenForm.IMDFilePath)
                            Exit Sub
                        End If
                    End If
                Else
                    If (MyAppInfo.CurProdEdition = ProductEdition.Consultant) Or _
                        (MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor) Then
                        'the if is the national, state or site copy
                        If UserDetailsInst IsNot Nothing Then UserDetailsInst = Nothing
                        UserDetailsInst = New clsUserDetails
                        UserDetailsInst.CheckClientDetailsAndDelete(New clsIMDFile(NewOpenForm.IMDFilePath))

                        If m_ClientDetailsForm IsNot Nothing Then m_ClientDetailsForm = Nothing
                        m_ClientDetailsForm = New frmClientDetails
                        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Client
                        m_ClientDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ClientDetailsForm.IMDFileInst = New clsIMDFile(NewOpenForm.IMDFilePath)
                        m_ClientDetailsForm.IsFromFileNew = True
                        m_ClientDetailsForm.MDIParent1Form = Me
                        m_ClientDetailsForm.ShowDialog()
                        If m_ClientDetailsForm.FormDispType <> frmClientDetails.FormDisposeType.OK Then
                            File.Delete(NewOpenForm.IMDFilePath)
                            Exit Sub
                        End If
                    End If
                End If

                'Call the MP Wizard after the new file has been created
                If MPWizardInst IsNot Nothing Then MPWizardInst = Nothing
                ' One handle on the new file is shared by the wizard and the sample-text step
                ' below.
                MPWizardInst = New clsIMDFile(NewOpenForm.IMDFilePath)

                ' Only MP shows the preliminary setup wizard. Its outcome is not checked, so
                ' creation continues however the wizard is closed.
                If gbProdType = ProductType.MP Then

                    If m_MPWizardForm IsNot Nothing Then m_MPWizardForm = Nothing
                    m_MPWizardForm = New frmMPWizard
                    m_MPWizardForm.MDIParent1Form = Me
                    m_MPWizardForm.IMDFileInst = MPWizardInst
                    m_MPWizardForm.isNewWizardFile = True
                    m_MPWizardForm.ShowDialog()

                End If

                ' Runs only when the table exists. A demo version keeps the sample rows and sets
                ' sOption to 1 on every one; a full version deletes them all.
                If MPWizardInst.DatabaseInst.CheckIfTableExists("AllSampleText") Then
                    If IsDemoVersion Then
                        MPWizardInst.DatabaseInst.ExecuteNonQuery("UPDATE AllSampleText SET sOption = 1")
                    Else
                        MPWizardInst.DatabaseInst.ExecuteNonQuery("DELETE FROM AllSampleText")
                    End If
                End If
            End If

            ' From here on the code runs for both new and opened plans. All child windows are
            ' closed first so nothing from the previous plan stays on screen.
            CloseAllToolStripMenuItem_Click(Me, System.EventArgs.Empty)
            ' Each item's visibility is looked up by its Text caption, so changing a caption
            ' changes which setting applies.
            ProfileListToolStripMenuItem.Visible = CheckIfVisibleOrNot(ProfileListToolStripMenuItem.Text)
            NavigationToolStripMenuItem.Visible = CheckIfVisibleOrNot(NavigationToolStripMenuItem.Text)
            EasyInterfaceToolStripMenuItem.Visible = CheckIfVisibleOrNot(EasyInterfaceToolStripMenuItem.Text)
            AssumptionToolStripMenuItem.Visible = CheckIfVisibleOrNot(AssumptionToolStripMenuItem.Text)
            BusinessPlanToolStripMenuItem.Visible = CheckIfVisibleOrNot(BusinessPlanToolStripMenuItem.Text)
            MilestonesToolStripMenuItem.Visible = CheckIfVisibleOrNot(MilestonesToolStripMenuItem.Text)
            FinancialsToolStripMenuItem.Visible = CheckIfVisibleOrNot(FinancialsToolStripMenuItem.Text)
            StrategicOverviewToolStripMenuItem.Visible = CheckIfVisibleOrNot(StrategicOverviewToolStripMenuItem.Text)

            Module1ToolStripMenuItem.Visible = CheckIfVisibleOrNot(Module1ToolStripMenuItem.Text)
            Module2ToolStripMenuItem.Visible = CheckIfVisibleOrNot(Module2ToolStripMenuItem.Text)
            Module3ToolStripMenuItem.Visible = CheckIfVisibleOrNot(Module3ToolStripMenuItem.Text)

            ToolStrip1.Visible = True

			' The dialog's own list box is passed in and edited in place by StoreRecentFileList.
			RecentFilesListBox = NewOpenForm.RecentFilesListBox
			StoreRecentFileList(RecentFilesListBox, NewOpenForm.IMDFilePath)

			'Start of Database conversion
			If DBConversionInst IsNot Nothing Then DBConversionInst = Nothing
            ' Conversion is checked after the recent list has been stored, so a failed conversion
            ' still leaves the file in the recent list.
            DBConversionInst = New clsDBConversion(NewOpenForm.IMDFilePath)
			If DBConversionInst.ConversionNeeded Then
				DBConvWizardForm = New frmDBConvWizard
				DBConvWizardForm.DBConvInst = DBConversionInst
				DBConvWizardForm.ShowDialog()
				' Without a successful conversion the method returns, and no profile view is
				' opened.
				If Not DBConvWizardForm.ConvSuccess Then
					Exit Sub
				End If
			End If
			'End of Database conversion

            If IsNewPiracy Then
                ' This second check also covers existing plans. If no client details exist, the
                ' form is shown and the method returns whatever the user does there. The Client
                ' Details menu item is made visible only when details already exist.
                If (m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant) Or _
                                (m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor) Then
                    If UserDetailsInst IsNot Nothing Then UserDetailsInst = Nothing
                    UserDetailsInst = New clsUserDetails
                    If Not UserDetailsInst.ClientDetailsExist(New clsIMDFile(NewOpenForm.IMDFilePath)) Then
                        m_ClientDetailsForm = New frmClientDetails
                        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Client
                        m_ClientDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ClientDetailsForm.IMDFileInst = New clsIMDFile(NewOpenForm.IMDFilePath)
                        m_ClientDetailsForm.MDIParent1Form = Me
                        m_ClientDetailsForm.ShowDialog()
                        Exit Sub
                    Else
                        ClientDetailsToolStripMenuItem.Visible = True
                    End If
                End If
            Else
                If (MyAppInfo.CurProdEdition = ProductEdition.Consultant) Or _
                    (MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor) Then
                    If UserDetailsInst IsNot Nothing Then UserDetailsInst = Nothing
                    UserDetailsInst = New clsUserDetails
                    If Not UserDetailsInst.ClientDetailsExist(New clsIMDFile(NewOpenForm.IMDFilePath)) Then
                        m_ClientDetailsForm = New frmClientDetails
                        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Client
                        m_ClientDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ClientDetailsForm.IMDFileInst = New clsIMDFile(NewOpenForm.IMDFilePath)
                        m_ClientDetailsForm.MDIParent1Form = Me
                        m_ClientDetailsForm.ShowDialog()
                        Exit Sub
                    Else
                        ClientDetailsToolStripMenuItem.Visible = True
                    End If
                End If
            End If


            ' For MP the setup-wizard menu item and its separator are shown; nothing here hides
            ' them again for other types.
            If gbProdType = ProductType.MP Then
                PreliminarySetupWizardToolStripMenuItem.Visible = True
                ToolStripSeparator19.Visible = True
            End If

            ' A new handle is taken after any conversion, so the checks below see the converted
            ' file.
            MPWizardInst = New clsIMDFile(NewOpenForm.IMDFilePath)

            Dim Str As String
            ' NewNavigationAssocTables acts as a marker. If it is missing, the five tables below
            ' are dropped and the marker is created, and the blocks that follow recreate the
            ' tables empty. Once the marker exists, later opens only create tables that are
            ' missing, and existing rows are kept.
            If gbProdType = ProductType.CN Then
                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("NewNavigationAssocTables") Then
                    If MPWizardInst.DatabaseInst.CheckIfTableExists("InitialClientAssessment") Then
                        Str = "DROP TABLE InitialClientAssessment"
                        MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                    End If
                    If MPWizardInst.DatabaseInst.CheckIfTableExists("Category") Then
                        Str = "DROP TABLE Category"
                        MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                    End If
                    If MPWizardInst.DatabaseInst.CheckIfTableExists("ProfileCategory") Then
                        Str = "DROP TABLE ProfileCategory"
                        MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                    End If
                    If MPWizardInst.DatabaseInst.CheckIfTableExists("ClientWorkFlow") Then
                        Str = "DROP TABLE ClientWorkFlow"
                        MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                    End If
                    If MPWizardInst.DatabaseInst.CheckIfTableExists("ResourceRootDirPath") Then
                        Str = "DROP TABLE ResourceRootDirPath"
                        MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                    End If

                    'to indicate this db has initial assessment and category tables
                    Str = "CREATE TABLE NewNavigationAssocTables ("
                    ' The marker table has only its key column; only whether it exists is ever
                    ' checked.
                    Str = Str & "NewNavigationAssocTablesID AUTOINCREMENT PRIMARY KEY"
                    Str = Str & ")"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                End If


                ' After the drops above, these blocks rebuild the tables empty. For example, a
                ' file with a populated Category table but no marker ends up with an empty
                ' Category table.
                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("InitialClientAssessment") Then
                    Str = "CREATE TABLE InitialClientAssessment (InitialClientAssessmentID AUTOINCREMENT PRIMARY KEY, "
                    Str = Str & "ProfileID INTEGER"
                    Str = Str & ")"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                End If

                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("Category") Then
                    Str = "CREATE TABLE Category (CategoryID AUTOINCREMENT PRIMARY KEY, "
                    Str = Str & "CategoryName TEXT(200), "
                    Str = Str & "CategoryOrder INTEGER, "
                    Str = Str & "ImageFileName TEXT(200), "
                    Str = Str & "ImageFile OLEOBJECT, "
                    Str = Str & "ResourceSubPath TEXT(200)"
                    Str = Str & ")"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                End If

                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("ProfileCategory") Then
                    Str = "CREATE TABLE ProfileCategory ("
                    Str = Str & "ProfileCategoryID AUTOINCREMENT PRIMARY KEY, "
                    Str = Str & "ProfileID INTEGER, "
                    Str = Str & "CategoryID INTEGER"
                    Str = Str & ")"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                End If

                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("ClientWorkFlow") Then
                    Str = "CREATE TABLE ClientWorkFlow ("
                    Str = Str & "ClientWorkFlowID AUTOINCREMENT PRIMARY KEY, "
                    Str = Str & "ProfileID INTEGER"
                    Str = Str & ")"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)

                End If

                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("ResourceRootDirPath") Then
                    Str = "CREATE TABLE ResourceRootDirPath ("
                    Str = Str & "ResourceRootDirPathID AUTOINCREMENT PRIMARY KEY, "
                    Str = Str & "DirPath MEMO"
                    Str = Str & ")"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)

                    ' One row with an empty DirPath is inserted, and only when the table is first
                    ' created here.
                    Str = "INSERT INTO ResourceRootDirPath (DirPath) VALUES ('')"
                    MPWizardInst.DatabaseInst.ExecuteNonQuery(Str)
                End If
            End If

            If gbProdType = ProductType.MP Then

                ' MPButtonList is created if missing before the tag update, because that update
                ' queries it for every captioned toolbar and dropdown item.
                If Not MPWizardInst.DatabaseInst.CheckIfTableExists("MPButtonList") Then
                    MPWizardInst.DatabaseInst.ExecuteNonQuery("CREATE TABLE [MPButtonList] (ButtonID AUTOINCREMENT PRIMARY KEY, ButtonName TEXT(50) NOT NULL, ButtonOrder INTEGER NOT NULL, GrpFilterID INTEGER)")
                End If

                ' Refreshes the Tag of each toolbar and navigation item from MPButtonList for this
                ' file.
                UpdateTSMnuItemsAndTSBtnItemsWithGrpFilterID(MPWizardInst)

                ' Adds the Hidden column and sets it to FALSE on every existing row. The profile
                ' queries below filter on Hidden = False.
                If Not MPWizardInst.DatabaseInst.DoesFieldExist("Profile", "Hidden") Then
                    MPWizardInst.DatabaseInst.ExecuteNonQuery("ALTER TABLE [Profile] Add Column Hidden BIT")
                    MPWizardInst.DatabaseInst.ExecuteNonQuery("update [Profile] set Hidden = FALSE")
                End If

            End If

            'setting for the default profile (could be one or none, but wont be more than one)
            m_DefProfileID = 0
            'check if the file has a default profile checked in the profile table
            If MPWizardInst.DatabaseInst.CheckIfTableExists("Profile") Then
                ' Visible profiles come back in ProfileOrder. The first one becomes the fallback
                ' selection if no default is flagged.
                Dt = MPWizardInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile WHERE Hidden = False ORDER BY ProfileOrder ASC")
                If Dt.Rows.Count > 0 Then
                    SelProfileID = CInt(Dt.Rows(0).Item("ProfileID"))
                    SelProfileName = CStr(Dt.Rows(0).Item("ProfileName"))

                    ' A flagged default profile takes precedence over the fallback for every
                    ' product type.
                    Dt = MPWizardInst.DatabaseInst.ExecuteReader("SELECT * FROM Profile WHERE DefaultProfile = True AND Hidden = False")
                    If Dt.Rows.Count > 0 Then
                        m_DefProfileID = CInt(Dt.Rows(0).Item("ProfileID"))
                        m_SelProfileID = CInt(Dt.Rows(0).Item("ProfileID"))
                        m_SelProfileName = CStr(Dt.Rows(0).Item("ProfileName"))
                        If gbProdType = ProductType.MP Then
                            ' Every branch below calls the same handler; only the menu item passed
                            ' as sender differs.
                            Module1ToolStripButton_Click(NavigationToolStripMenuItem, System.EventArgs.Empty)
                        Else
                            Module1ToolStripButton_Click(EasyInterfaceToolStripMenuItem, System.EventArgs.Empty)
                        End If
                    Else
                        ' No default flagged: MP selects the first visible profile, while other
                        ' types set the selection to 0 and open the profile list.
                        If gbProdType = ProductType.MP Then
                            m_SelProfileID = SelProfileID
                            m_SelProfileName = SelProfileName
                            Module1ToolStripButton_Click(NavigationToolStripMenuItem, System.EventArgs.Empty)
                        Else
                            m_SelProfileID = 0

                            Module1ToolStripButton_Click(ProfileListToolStripMenuItem, System.EventArgs.Empty)
                        End If
                    End If
                Else
                    ' With a Profile table but no visible rows, the selection is -1. Compare 0
                    ' above, which means profiles exist but none is the default.
                    m_SelProfileID = -1
                    If gbProdType = ProductType.MP Then
                        Module1ToolStripButton_Click(NavigationToolStripMenuItem, System.EventArgs.Empty)
                    Else
                        Module1ToolStripButton_Click(EasyInterfaceToolStripMenuItem, System.EventArgs.Empty)
                    End If
                End If
            Else
                'assign the selected profile to be -1 as we do not know which profile to default to if there is a default profile
                m_SelProfileID = -1
                If gbProdType = ProductType.MP Then
                    Module1ToolStripButton_Click(NavigationToolStripMenuItem, System.EventArgs.Empty)
                Else
                    Module1ToolStripButton_Click(EasyInterfaceToolStripMenuItem, System.EventArgs.Empty)
                End If
            End If
        End If

' Reached after a normal finish or a cancelled dialog, but not after the Exit Sub returns above.
CleanupAndExit:

        MPWizardInst = Nothing
		Dt = Nothing
		DBConversionInst = Nothing
		DBConvWizardForm = Nothing
		' Forces a garbage collection once the local references have been released.
		GC.Collect()
    End Sub
	
	''' <summary>
	''' For each captioned item on the toolbar and in the Navigation dropdown, looks up MPButtonList
	''' by a ButtonName equal to the caption. Tag is set to that row's GrpFilterID, or to Nothing
	''' when no row matches. Items with empty text keep their old Tag. MPButtonList must already
	''' exist in the file.
	''' </summary>
	Public Sub UpdateTSMnuItemsAndTSBtnItemsWithGrpFilterID(ByVal IMDFileInst As clsIMDFile)
		Dim i As Integer
		Dim k As Integer
		Dim Str As String
		Dim DT As DataTable
		Dim TSItem As ToolStripItem
		
		For k = 0 To ToolStrip1.Items.Count - 1
			TSItem = ToolStrip1.Items(k)
			If Not String.IsNullOrEmpty(TSItem.Text) Then
				
				' Single quotes are doubled so a caption such as "Owner's Plan" becomes 'Owner''s
				' Plan' inside the SQL literal.
				Str = "SELECT * FROM MPButtonList WHERE ButtonName = '" & Replace(TSItem.Text, "'", "''") & "'"
				DT = IMDFileInst.DatabaseInst.ExecuteReader(Str)
				
				If DT.Rows.Count > 0 Then
					' If several rows share a caption, only the first returned row is used.
					TSItem.Tag = CInt(DT.Rows(0).Item("GrpFilterID"))
				Else
					TSItem.Tag = Nothing
				End If
				
			End If
		Next k
		
		' The same lookup is repeated for the Navigation dropdown items, which are not in
		' ToolStrip1.Items.
		For i = 0 To NavigationToolStripDropDownButton.DropDownItems.Count - 1
			TSItem = NavigationToolStripDropDownButton.DropDownItems(i)
			If Not String.IsNullOrEmpty(TSItem.Text) Then
				
				Str = "SELECT * FROM MPButtonList WHERE ButtonName = '" & Replace(TSItem.Text, "'", "''") & "'"
				DT = IMDFileInst.DatabaseInst.ExecuteReader(Str)
				
				If DT.Rows.Count > 0 Then
					TSItem.Tag = CInt(DT.Rows(0).Item("GrpFilterID"))
				Else
					TSItem.Tag = Nothing
				End If
				
			End If
		Next i
		
	End Sub
	
	''' <summary>
	''' The list box holds the other recent paths. The accessed path is written as "File 1" and the
	''' remaining list entries as "File 2" onwards. For example, with list A,B,C,D,E and a new path
	''' X, E is dropped and the file gets X,A,B,C,D. If X is C instead, C is removed and the file
	''' gets C,A,B,D,E. The new path then goes first in the list box too.
	''' </summary>
	Private Sub StoreRecentFileList(ByVal RecentFilesListBox As ListBox, ByVal LastAccFilePath As String)
		Dim IAlreadyExist As Boolean
		Dim Str As String
		Dim INISection As String
		Dim TempINIFileName As String
		Dim J As Integer
		Dim I As Integer
		
		Try
			For I = 0 To RecentFilesListBox.Items.Count - 1
				Str = RecentFilesListBox.Items(I)
				' The comparison is an exact string match, so paths that differ only in letter
				' case count as different entries.
				If Str = LastAccFilePath Then
					IAlreadyExist = True
					Exit For
				End If
			Next I
			
			If IAlreadyExist Then
				RecentFilesListBox.Items.Remove(LastAccFilePath)
			Else
				' Only one entry is removed, and only when the path is new. A full list of five
				' becomes four, which with File 1 makes five keys.
				If RecentFilesListBox.Items.Count > 4 Then
					RecentFilesListBox.Items.RemoveAt(RecentFilesListBox.Items.Count - 1)
				End If
			End If
			
			' When the settings file does not exist, nothing is written, and the list box change
			' stays in memory only.
			If System.IO.File.Exists(Application.StartupPath & "\" & SettingsINIFileName) Then
				' A GUID name gives each call its own decrypted working copy.
				TempINIFileName = System.Guid.NewGuid.ToString
				
				'decrypt the file into the app path temp folder
				If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & SettingsINIFileName, Decrypted_FileDir & "\" & TempINIFileName & ".ini") Then
					' Thrown to the handler below, which shows the message; the settings file is
					' left as it was.
					Throw New Exception("File Decryption failed!")
				End If
				
				INISection = "Recent Files"
				INIAcc.INIWrite(Decrypted_FileDir & "\" & TempINIFileName & ".ini", INISection, "File 1", LastAccFilePath)
				
				For J = 0 To RecentFilesListBox.Items.Count - 1
					INIAcc.INIWrite(Decrypted_FileDir & "\" & TempINIFileName & ".ini", INISection, "File " & (J + 2).ToString, RecentFilesListBox.Items(J))
				Next J
				
				' The updated copy is encrypted back over the settings file in the startup folder.
				If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & TempINIFileName & ".ini", Application.StartupPath & "\" & SettingsINIFileName) Then
					Throw New Exception("File Encryption failed!")
				End If
				
				' The plain decrypted copy is deleted once it has been re-encrypted.
				If System.IO.File.Exists(Decrypted_FileDir & "\" & TempINIFileName & ".ini") Then Kill(Decrypted_FileDir & "\" & TempINIFileName & ".ini")
			End If
			' The list box now holds what was stored, so a later call (Save As) keeps these paths.
			RecentFilesListBox.Items.Insert(0, LastAccFilePath)
		Catch ex As Exception
			' Every error is shown and swallowed, so the caller goes on to the database
			' conversion.
			MessageBox.Show(ex.Message, "Error in StoreRecentFileList", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
		End Try
		
	End Sub
	
	''' <summary>
	''' Disabled first, so the startup sequence runs once. With IsNewPiracy set, an OK status
	''' enables Timer4, NotValid ends the process, and any other status goes on to StartProgram
	''' without Timer4. Exceptions only disable Timer6.
	''' </summary>
	Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		Timer1.Enabled = False
        Try

            If IsNewPiracy Then
                Select Case m_ActivationInst.CheckActivationStatus(False)
                    Case clsActivation.ActivationResultStatus.OKAfterEvaluation, _
                         clsActivation.ActivationResultStatus.OK
                        Timer4.Enabled = True

                    ' End terminates the application immediately, so StartProgram is never reached
                    ' for this status.
                    Case clsActivation.ActivationResultStatus.NotValid
                        End
                End Select
            End If

            ' Reached for every status except NotValid, and always when IsNewPiracy is false.
            StartProgram()

        Catch ex As Exception
            ' Exceptions are not shown to the user; the only effect is stopping Timer6.
            Timer6.Enabled = False

        End Try

    End Sub

    ''' <summary>
    ''' Startup gate. Consultant and ConsultantAuthor editions need consultant details; all other
    ''' editions need company details, entered through the client details form in Company mode. If
    ''' the details are missing, m_IsFirstEntryEver is set, the form is shown and the method returns
    ''' without calling KickOffMainProgram. The two outer branches differ only in where the edition
    ''' comes from.
    ''' </summary>
    Private Sub StartProgram()
        Dim UserDetailsInst As clsUserDetails
        Try
            ' Reset on every call; it ends up true only when a details form has been shown.
            m_IsFirstEntryEver = False
            If Not IsNewPiracy Then
                If (MyAppInfo.CurProdEdition = ProductEdition.Consultant) Or _
                (MyAppInfo.CurProdEdition = ProductEdition.ConsultantAuthor) Then
                    UserDetailsInst = New clsUserDetails
                    If Not UserDetailsInst.ConsultantDetailsExist Then
                        m_IsFirstEntryEver = True
                        m_ConsultantDetailsForm = New frmConsultantDetails
                        m_ConsultantDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ConsultantDetailsForm.MDIParent1Form = Me
                        m_ConsultantDetailsForm.ShowDialog()
                        Exit Sub
                    End If
                Else
                    UserDetailsInst = New clsUserDetails
                    If Not UserDetailsInst.CompanyDetailsExist Then
                        m_IsFirstEntryEver = True
                        m_ClientDetailsForm = New frmClientDetails
                        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Company
                        m_ClientDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ClientDetailsForm.MDIParent1Form = Me
                        m_ClientDetailsForm.ShowDialog()
                        Exit Sub
                    End If
                End If
            Else
                'QA5.0, Check for client details
                If (m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.Consultant Or _
                    m_ActivationInst.MyProdInfo.CurProdEdition = clsActivation.ProductEdition.ConsultantAuthor) Then
                    UserDetailsInst = New clsUserDetails
                    If Not UserDetailsInst.ConsultantDetailsExist Then
                        m_IsFirstEntryEver = True
                        m_ConsultantDetailsForm = New frmConsultantDetails
                        m_ConsultantDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ConsultantDetailsForm.MDIParent1Form = Me
                        m_ConsultantDetailsForm.ShowDialog()
                        Exit Sub
                    End If
                Else
                    UserDetailsInst = New clsUserDetails
                    If Not UserDetailsInst.CompanyDetailsExist Then
                        m_IsFirstEntryEver = True
                        m_ClientDetailsForm = New frmClientDetails
                        m_ClientDetailsForm.UsrType = frmClientDetails.UserType.Company
                        m_ClientDetailsForm.UserDetailsInst = UserDetailsInst
                        m_ClientDetailsForm.MDIParent1Form = Me
                        m_ClientDetailsForm.ShowDialog()
                        Exit Sub
                    End If
                End If
            End If

            ' Reached only when the required details already exist.
            KickOffMainProgram()
        Catch ex As Exception
            Timer6.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Keeps m_DefProfileID in line with default-profile changes made in the assumption form.
    ''' </summary>
    Private Sub AssumptionForm_DefaultProfileChanged(ByVal ProfileID As Integer) Handles AssumptionForm.DefaultProfileChanged
        m_DefProfileID = ProfileID
    End Sub

    ''' <summary>
    ''' Reopens the new/open dialog on the tab the assumption form asks for.
    ''' </summary>
    Private Sub AssumptionForm_LaunchOpenNewForm(ByVal InitTabPageIndex As Integer) Handles AssumptionForm.LaunchOpenNewForm
        ShowNewOpenPlan(InitTabPageIndex) 'this is to enable the user to recreate the plan
    End Sub

    'define resize event for the form panel
    Private Sub TmpMainPanel_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmpMainPanel.Resize
        ' Centres the progress panel and the picture on the panel. Under Option Strict Off the
        ' Double from / is converted to Integer with banker's rounding: a width of 801 with a
        ' 200-wide panel gives 300.5, which becomes 300, while 301.5 would become 302.
        ProgressBarPanel.Location = New Drawing.Point((TmpMainPanel.Width - ProgressBarPanel.Width) / 2, (TmpMainPanel.Height - ProgressBarPanel.Height) / 2)
        PictureBox1.Location = New Drawing.Point((TmpMainPanel.Width - PictureBox1.Width) / 2, (TmpMainPanel.Height - PictureBox1.Height) / 2)
    End Sub

End Class

''' <summary>
''' Drives a template-download wizard across four hidden-tab pages: index 0 Connecting, 1
''' TemplateList, 2 DownloadProgress and 3 End. Load configures the list views and starts Timer1,
''' whose tick creates a clsOnlineTemplate, hands it this form and requests the template list. That
''' object's DnTemplateListFinished event then moves the wizard to the list page or the result page.
''' Download fills the progress list, moves to page 2 and starts the file download. On closing,
''' Timer2 raises TemplateDownloadDone, deciding from Button2's caption, IsFromMainProgram and
''' TotalNoOfCompletedTemplates. MDIParent1Form and TAKey must be set before the form loads.
''' </summary>
Public Class frmTemplateWizard
    Public Enum FailType
        Connection = 1
        Others = 2
    End Enum
    ''' <summary>
    ''' Read only when the list download fails; a value other than 1 or 2, including the default 0,
    ''' leaves ResultLabel's text unchanged.
    ''' </summary>
    Private m_DnTemplFailType As FailType

    WithEvents m_OnlineTemplateInst As clsOnlineTemplate
    Public Event TemplateDownloadDone(ByVal KeepGoing As Boolean)

    ''' <summary>
    ''' Matters only when the wizard is not opened from the main program: above zero, the caller is
    ''' told to keep going.
    ''' </summary>
    Private m_TotalNoOfCompletedTemplates As Integer
    ''' <summary>
    ''' When True, Button2 is captioned Close and TemplateDownloadDone always reports True.
    ''' </summary>
    Private m_IsFromMainProgram As Boolean

    Private m_TAKey As String
    Private m_MDIParent1Form As MDIParent1

    ''' <summary>
    ''' Load reads ProdTitle from this form, so leaving it unset makes Load throw.
    ''' </summary>
    Public WriteOnly Property MDIParent1Form() As MDIParent1
        Set(value As MDIParent1)
            m_MDIParent1Form = value
        End Set
    End Property

    ''' <summary>
    ''' Passed unchanged to DownloadTemplateList.
    ''' </summary>
    Public WriteOnly Property TAKey() As String
        Set(value As String)
            m_TAKey = value
        End Set
    End Property

    Public Property IsFromMainProgram() As Boolean
        Get
            Return m_IsFromMainProgram
        End Get
        Set(ByVal value As Boolean)
            m_IsFromMainProgram = value
        End Set
    End Property

    Public Property TotalNoOfCompletedTemplates() As Integer
        Get
            Return m_TotalNoOfCompletedTemplates
        End Get
        Set(ByVal value As Integer)
            m_TotalNoOfCompletedTemplates = value
        End Set
    End Property

    Public WriteOnly Property DnTemplFailType() As FailType
        Set(ByVal value As FailType)
            m_DnTemplFailType = value
        End Set
    End Property

    ''' <summary>
    ''' The designer leaves the list page selected, so the wizard is reset to the Connecting page.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.TabControl1.SelectedIndex = 0
    End Sub

    Private Sub frmTemplateWizard_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The result is not raised here; enabling Timer2 defers it to Timer2_Tick.
        Me.Timer2.Enabled = True
    End Sub

    Private Sub frmTemplateWizard_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Template Download Wizard"
        Me.ProductTitleLabel.Text = m_MDIParent1Form.ProdTitle

        ' Both buttons stay disabled until DnTemplateListFinished re-enables them.
        Me.Button1.Enabled = False
        Me.Button2.Enabled = False

        Me.Label1.Text = "Please, choose ONE template only."

        'template list
        Me.TemplateListView.View = View.Details
        Me.TemplateListView.MultiSelect = False
        Me.TemplateListView.FullRowSelect = True
        ' Check boxes, not row selection, mark the chosen template; TemplateListView_ItemCheck
        ' keeps at most one checked.
        Me.TemplateListView.CheckBoxes = True
        Me.TemplateListView.Columns.Add("", 405, HorizontalAlignment.Left)
        Me.TemplateListView.HeaderStyle = ColumnHeaderStyle.None

        'downloadtemplate
        Me.DnTemplateListView.View = View.Details
        Me.DnTemplateListView.MultiSelect = False
        Me.DnTemplateListView.FullRowSelect = True
        Me.DnTemplateListView.HideSelection = False
        Me.DnTemplateListView.Columns.Add("Template", 350, HorizontalAlignment.Center)
        Me.DnTemplateListView.Columns.Add("Status", 70, HorizontalAlignment.Center)

        ' Starting the download from a timer tick lets Load return first.
        Me.Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Disabled first so the list is requested only once.
            Me.Timer1.Enabled = False

            'download template list
            'declare template online inst
            m_OnlineTemplateInst = New clsOnlineTemplate

            'assign template Wizard Instance 
            m_OnlineTemplateInst.TemplateWizardForm = Me

            ' The outcome arrives through DnTemplateListFinished.
            m_OnlineTemplateInst.DownloadTemplateList(m_TAKey)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Timer1_Tick", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Try
            ' Download acts only on the template list page.
            If Me.TabControl1.SelectedIndex = 1 Then  'template list page
                'check if any template is available
                If Me.TemplateListView.Items.Count = 0 Then
                    Me.Button1.Enabled = False
                    MessageBox.Show("No template is available.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                'check if any template is checked
                If Me.TemplateListView.CheckedItems.Count = 0 Then
                    MessageBox.Show("Please, choose template first.", m_MDIParent1Form.ProdTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                    Exit Sub
                End If

                ' Once downloading starts, Button2's caption Close makes Timer2_Tick decide by the
                ' completed-template count.
                Me.Button1.Visible = False
                Me.Button2.Enabled = False
                Me.Button2.Text = "Close"

                Me.DnFileLabel.Text = String.Empty

                ' The progress list is filled before page 2 is shown and before the files are
                ' requested.
                m_OnlineTemplateInst.PopulateDnTemplateListView()

                Me.TabControl1.SelectedIndex = 2

                m_OnlineTemplateInst.DownloadTemplateFiles()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in Button1_Click", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub m_OnlineTemplateInst_DnTemplateListFinished(ByVal Success As Boolean) Handles m_OnlineTemplateInst.DnTemplateListFinished
        ' Blocks the handling thread for two seconds before the page changes.
        System.Threading.Thread.Sleep(2000)

        If Success = True Then
            Me.TabControl1.SelectedIndex = 1

            If m_IsFromMainProgram = True Then
                Me.Button2.Text = "Close"
            End If

            Me.Button1.Enabled = True
            Me.Button2.Enabled = True
        Else
            Select Case m_DnTemplFailType
                Case FailType.Connection
                    Me.ResultLabel.Text = "Failed to connect to the server."
                Case FailType.Others
                    Me.ResultLabel.Text = "Failed to download template list."
            End Select

            Me.TabControl1.SelectedIndex = 3

            ' After a failed list download Button2 usually keeps the caption Exit, so Timer2_Tick
            ' reports False.
            Me.Button1.Visible = False
            Me.Button2.Enabled = True
            If m_IsFromMainProgram = True Then
                Me.Button2.Text = "Close"
            End If
        End If
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Me.Timer2.Enabled = False

        ' For example: Close, not from the main program, 0 completed gives False, 2 completed
        ' gives True; Exit always gives False; ToUpper makes the check case-insensitive.
        If Me.Button2.Text.ToUpper = "CLOSE" Then
            If m_IsFromMainProgram = True Then
                RaiseEvent TemplateDownloadDone(True)
            Else
                If m_TotalNoOfCompletedTemplates > 0 Then
                    RaiseEvent TemplateDownloadDone(True)
                Else
                    RaiseEvent TemplateDownloadDone(False)
                End If
            End If
        ElseIf Me.Button2.Text.ToUpper = "EXIT" Then
            RaiseEvent TemplateDownloadDone(False)
        End If
    End Sub

    Private Sub TemplateListView_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles TemplateListView.ItemCheck
        ' ItemCheck fires before the new state is applied, so CheckedItems holds only the other
        ' items; unchecking them leaves just the new one, and those uncheck events do not enter
        ' this branch.
        If e.NewValue = CheckState.Checked Then
            For I As Integer = 0 To Me.TemplateListView.CheckedItems.Count - 1
                Dim CurrItem As ListViewItem = Me.TemplateListView.CheckedItems(I)
                CurrItem.Checked = False
            Next
        End If
    End Sub
End Class

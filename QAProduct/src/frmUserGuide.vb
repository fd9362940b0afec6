Public Class frmUserGuide

    ''' <summary>
    ''' Raised from FormClosing after DoDisplayUG has been updated, so handlers read the user's new
    ''' choice.
    ''' </summary>
    Public Event FireNewOpen()
    Private m_MDIParentForm As MDIParent1
    ''' <summary>
    ''' Stays Nothing until Load runs; FormClosed then skips deletion because File.Exists returns
    ''' False for Nothing.
    ''' </summary>
    Private m_HTMPath As String

    Private Sub frmUserGuide_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Kill the .htm file
        If System.IO.File.Exists(m_HTMPath) Then
            Kill(m_HTMPath)
        End If

    End Sub

    ''' <summary>
    ''' FormClosing runs before FormClosed, so the setting is saved and listeners notified before
    ''' the temporary file is deleted.
    ''' </summary>
    Private Sub frmUserGuide_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Set the "GlobalINIInst.DoDisplayUG" variable. 
        GlobalINIInst.DoDisplayUG = Not DontDispCheckBox.Checked

        'Fire an event so the frmQuickStart can update its "This window will automatically appear ..." check box.
        RaiseEvent FireNewOpen()

    End Sub

    Private Sub frmUserGuide_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'Set form title
        Me.Text = m_MDIParentForm.ProdTitle & " QuickStart Guide"

        Dim objPDF As New clsPDF

        'Get the temporary HTM path
        m_HTMPath = objPDF.GetPDFViewerHTMPath(IO.Path.Combine(Application.StartupPath, ProdQGuide))

        ' If no file was produced, the browser stays blank and the parent keeps its previous
        ' QuickStartGuideHTMPath.
        If System.IO.File.Exists(m_HTMPath) Then

            'Set the QuickStartGuidePath
            m_MDIParentForm.QuickStartGuideHTMPath = m_HTMPath

            'Load browser with Quick Start Guide
            WebBrowser1.Navigate(m_HTMPath)

        End If

        'refresh Progress bar panel
        m_MDIParentForm.ProgressBarPanel.Refresh()

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click

        ' OKButton is also the form's CancelButton, so pressing Esc closes through this same path.
        Me.Close()

    End Sub

    ''' <summary>
    ''' MDIParentForm must not be Nothing, because both this constructor and Load dereference it.
    ''' </summary>
    Public Sub New(ByVal MDIParentForm As MDIParent1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'Set MDIParentForm
        m_MDIParentForm = MDIParentForm

        'Set CheckBox
        DontDispCheckBox.Checked = Not GlobalINIInst.DoDisplayUG

        'refresh Progress bar panel
        m_MDIParentForm.ProgressBarPanel.Refresh()

    End Sub

End Class

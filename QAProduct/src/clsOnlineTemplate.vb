' Fetches a template list or checks a key over HTTP, and downloads chosen template files, using
' one shared WebClient whose events fill the wizard or key-verification form. DownloadTemplateList
' and VerifyTAKey each check the connection, mark the request as a string download and start
' DownloadStringAsync. The string-completed handler then sends the text to whichever form was set,
' trying the wizard form first. DownloadTemplateFiles works through the wizard's download list one
' row at a time: DownloadFile starts an async file download, and the file-completed handler
' records the result, advances m_Counter and starts the next row, so only one transfer runs at
' once. m_TemplDownloadType tells the shared progress handler which bars to move.
Imports System.Xml
Imports System.Web.Services
Imports System.Net

Public Class clsOnlineTemplate


    ''' <summary>
    ''' The first two endpoints take the key as a TAKey query value; the third is a folder to which
    ''' DownloadFile appends each template's name.
    ''' </summary>
    Private Const VerifyTAKeyURL As String = "http://www.productvendor.example/ProductTemplate/StartUpPlan/VerifyTAKey.asp"
    Private Const DnTemplateURL As String = "http://www.productvendor.example/ProductTemplate/StartUpPlan/DownloadTemplateList.asp"
    Private Const TemplateFileURL As String = "http://www.productvendor.example/ProductTemplate/StartUpPlan/TemplateFiles"

    ''' <summary>
    ''' The handlers check m_TemplateWizardForm first and fall back to m_VerifyTemplAccKeyForm, so
    ''' key verification reaches its form only while the wizard form is unset.
    ''' </summary>
    Private m_TemplateWizardForm As frmTemplateWizard
    Private m_VerifyTemplAccKeyForm As frmVerifyTemplAccKey

    ''' <summary>
    ''' One client serves every request, and WithEvents wires its progress and completion events to
    ''' the handlers below. WebClient does not allow concurrent operations, so file downloads are
    ''' chained from the completion handler instead of being started together.
    ''' </summary>
    Private WithEvents m_wClient As New System.Net.WebClient
    ''' <summary>
    ''' m_Counter indexes the current row of DnTemplateListView, and the chain stops once it reaches
    ''' m_TotalDnTemplate.
    ''' </summary>
    Private m_TotalDnTemplate As Integer
    Private m_Counter As Integer
    ''' <summary>
    ''' Row now being downloaded; the progress and completion handlers write its status column
    ''' through this field.
    ''' </summary>
    Private m_DnLstVwItem As ListViewItem

    Public Event DnTemplateListFinished(ByVal Success As Boolean)
    Public Event TAKeyVerificationFinished(ByVal Success As Boolean)

    ''' <summary>
    ''' Set just before each async call so the shared progress handler knows whether to drive
    ''' ProgressBar1 or ProgressBar2.
    ''' </summary>
    Private m_TemplDownloadType As DownloadType

    Enum DownloadType
        DnString = 1
        DnFile = 2
    End Enum

    ''' <summary>
    ''' wininet call that returns False when no connection is reported; both request methods use it
    ''' to fail before building a request.
    ''' </summary>
    Private Declare Function InternetGetConnectedState Lib "wininet.dll" (ByRef lpSFlags As Integer, ByVal dwReserved As Integer) As Boolean

    Public WriteOnly Property TemplateWizardForm() As frmTemplateWizard
        Set(ByVal Value As frmTemplateWizard)
            m_TemplateWizardForm = Value
        End Set
    End Property

    Public WriteOnly Property VerifyTemplAccKeyForm() As frmVerifyTemplAccKey
        Set(ByVal Value As frmVerifyTemplAccKey)
            m_VerifyTemplAccKeyForm = Value
        End Set
    End Property

    ''' <summary>
    ''' Only starts the request; the list arrives later in m_wClient_DownloadStringCompleted.
    ''' DnTemplateListFinished(False) is raised at once if the machine is offline
    ''' (FailType.Connection) or if building the URI or starting the call throws (FailType.Others).
    ''' For example, key ABC gives DownloadTemplateList.asp?TAKey=ABC.
    ''' </summary>
    Public Sub DownloadTemplateList(ByVal TAKey As String)

        Dim strUri As String = DnTemplateURL
        Dim dConnState As Long
        Dim Uri As System.Uri

        Try
            If InternetGetConnectedState(dConnState, 0) = False Then
                m_TemplateWizardForm.DnTemplFailType = frmTemplateWizard.FailType.Connection
                RaiseEvent DnTemplateListFinished(False)
            Else
                m_TemplDownloadType = DownloadType.DnString
                strUri = strUri + "?TAKey=" + TAKey
                Uri = New Uri(strUri)
                m_wClient.DownloadStringAsync(Uri)
            End If
        Catch ex As Exception
            m_TemplateWizardForm.DnTemplFailType = frmTemplateWizard.FailType.Others
            RaiseEvent DnTemplateListFinished(False)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one unchecked row with image index 6 for each child of the XML root, named by that
    ''' child's inner text. An empty root leaves the list empty and puts a message in Label1.
    ''' Malformed XML makes LoadXml throw, and the calling handler reports that as a Connection
    ''' failure.
    ''' </summary>
    Private Sub PopulateTemplateListView(ByVal TemplListXml As String)

        Dim TemplListXmlDoc As New XmlDocument
        Dim TemplListRootElmn As XmlElement
        Dim TemplListNode As XmlNode
        Dim ListItem As ListViewItem
        Dim ListCount As Integer

        TemplListXmlDoc.LoadXml(TemplListXml)
        TemplListRootElmn = TemplListXmlDoc.DocumentElement
        m_TemplateWizardForm.TemplateListView.Items.Clear()

        ListCount = 0
        For Each TemplListNode In TemplListRootElmn.ChildNodes
            ListCount = ListCount + 1
            ListItem = m_TemplateWizardForm.TemplateListView.Items.Add(TemplListNode.InnerText, 6)
            ListItem.Checked = False
        Next TemplListNode

        If ListCount = 0 Then
            m_TemplateWizardForm.Label1.Text = "Sorry, no template is available on the server."
        End If

    End Sub

    ''' <summary>
    ''' Copies the checked template names into the download list, giving each a status column set to
    ''' Queued; DownloadFile and the handlers write to that column as SubItems index 1.
    ''' </summary>
    Public Sub PopulateDnTemplateListView()

        Dim I As Integer
        Dim DnLVLtem As ListViewItem
        Dim LVItem As ListViewItem

        m_TemplateWizardForm.DnTemplateListView.Items.Clear()
        For I = 0 To m_TemplateWizardForm.TemplateListView.CheckedItems.Count - 1
            DnLVLtem = m_TemplateWizardForm.TemplateListView.CheckedItems(I)
            LVItem = m_TemplateWizardForm.DnTemplateListView.Items.Add(DnLVLtem.Text)
            LVItem.SubItems.Add("Queued")
        Next I

    End Sub

    ''' <summary>
    ''' Resets the queue and starts the first download; if the list is empty, no download starts.
    ''' </summary>
    Public Sub DownloadTemplateFiles()

        m_TotalDnTemplate = m_TemplateWizardForm.DnTemplateListView.Items.Count
        m_Counter = 0

        If m_TotalDnTemplate > 0 Then
            DownloadFile()
        End If

    End Sub

    ''' <summary>
    ''' Downloads the row at m_Counter into the IMD Template folder under the application path,
    ''' saving it as the name without its extension plus ProdFileExt. For example, a row named a.xyz
    ''' is fetched from TemplateFiles/a.xyz and saved as a followed by ProdFileExt.
    ''' </summary>
    Private Sub DownloadFile()

        Dim DnstrUri As String = TemplateFileURL
        Dim DnUri As System.Uri
        Dim DnVisualisStoragePath As String

        Try
            m_DnLstVwItem = m_TemplateWizardForm.DnTemplateListView.Items.Item(m_Counter)
            m_DnLstVwItem.EnsureVisible()

            DnstrUri = DnstrUri + "/" + m_DnLstVwItem.Text

            DnVisualisStoragePath = Application.StartupPath + "\IMD Template"

            DnVisualisStoragePath = DnVisualisStoragePath + "\" + System.IO.Path.GetFileNameWithoutExtension(m_DnLstVwItem.Text) + ProdFileExt

            m_TemplateWizardForm.DnFileLabel.Text = m_DnLstVwItem.Text
            m_DnLstVwItem.SubItems.Item(1).Text = "0%"
            m_TemplateWizardForm.ProgressBar2.Value = 0
            m_TemplDownloadType = DownloadType.DnFile
            DnUri = New Uri(DnstrUri)

            ' Returns at once; the chain continues in m_wClient_DownloadFileCompleted.
            m_wClient.DownloadFileAsync(DnUri, DnVisualisStoragePath)

        Catch ex As Exception
            ' If a download cannot even start, the row is marked Failed and the next one is tried
            ' recursively, so one bad entry does not stop the queue; Button2 is enabled after the
            ' last row has been tried.
            m_DnLstVwItem.SubItems.Item(1).Text = "Failed"
            m_Counter = m_Counter + 1
            If m_Counter < m_TotalDnTemplate Then
                DownloadFile()
            Else
                m_TemplateWizardForm.Button2.Enabled = True
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Only downloads that end with no error and no cancellation add to
    ''' TotalNoOfCompletedTemplates. The queue then advances the same way as in DownloadFile's
    ''' failure path.
    ''' </summary>
    Private Sub m_wClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles m_wClient.DownloadFileCompleted

        Try
            If e.Error Is Nothing AndAlso Not e.Cancelled Then
                m_TemplateWizardForm.TotalNoOfCompletedTemplates = m_TemplateWizardForm.TotalNoOfCompletedTemplates + 1
                m_DnLstVwItem.SubItems.Item(1).Text = "Completed"
            Else
                m_DnLstVwItem.SubItems.Item(1).Text = "Failed"
            End If
            m_Counter = m_Counter + 1
            If m_Counter < m_TotalDnTemplate Then
                DownloadFile()
            Else
                m_TemplateWizardForm.Button2.Enabled = True
            End If

        Catch ex As Exception
            ' An exception here is reported through DnTemplateListFinished, the same event the
            ' list request uses.
            m_TemplateWizardForm.DnTemplFailType = frmTemplateWizard.FailType.Connection
            RaiseEvent DnTemplateListFinished(False)
        End Try

    End Sub

    ''' <summary>
    ''' ProgressPercentage runs from 0 to 100, matching the Maximum set on each bar. String requests
    ''' move the wizard's bar when a wizard form is set, and otherwise the verification form's bar.
    ''' </summary>
    Private Sub m_wClient_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs) Handles m_wClient.DownloadProgressChanged

        If m_TemplDownloadType = DownloadType.DnString Then
            If Not m_TemplateWizardForm Is Nothing Then
                With m_TemplateWizardForm.ProgressBar1
                    .Maximum = 100
                    .Style = ProgressBarStyle.Continuous
                    .Value = e.ProgressPercentage
                End With
            Else
                With m_VerifyTemplAccKeyForm.ProgressBar1
                    .Maximum = 100
                    .Style = ProgressBarStyle.Continuous
                    .Value = e.ProgressPercentage
                End With
            End If
        ElseIf m_TemplDownloadType = DownloadType.DnFile Then
            With m_TemplateWizardForm.ProgressBar2
                .Maximum = 100
                .Style = ProgressBarStyle.Continuous
                .Value = e.ProgressPercentage
            End With
            ' Also shows the percentage in the row's status column, for example 42%.
            m_DnLstVwItem.SubItems.Item(1).Text = e.ProgressPercentage & "%"
        End If

    End Sub

    ''' <summary>
    ''' Reading e.Result throws when the download failed, so network errors and XML parsing errors
    ''' both reach the Catch. There they are reported as Connection failures to whichever form made
    ''' the request.
    ''' </summary>
    Private Sub m_wClient_DownloadStringCompleted(ByVal sender As Object, ByVal e As System.Net.DownloadStringCompletedEventArgs) Handles m_wClient.DownloadStringCompleted

        Try

            If Not m_TemplateWizardForm Is Nothing Then
                PopulateTemplateListView(e.Result)
                RaiseEvent DnTemplateListFinished(True)
            Else
                m_VerifyTemplAccKeyForm.ResultVerification = e.Result
                RaiseEvent TAKeyVerificationFinished(True)
            End If

        Catch ex As Exception
            If Not m_TemplateWizardForm Is Nothing Then
                m_TemplateWizardForm.DnTemplFailType = frmTemplateWizard.FailType.Connection
                RaiseEvent DnTemplateListFinished(False)
            Else
                m_VerifyTemplAccKeyForm.DnTemplFailType = frmVerifyTemplAccKey.FailType.Connection
                RaiseEvent TAKeyVerificationFinished(False)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same flow as DownloadTemplateList against the verification endpoint. The
    ''' server's raw reply is passed to the form as ResultVerification without being interpreted
    ''' here.
    ''' </summary>
    Public Sub VerifyTAKey(ByVal TAKey As String)

        Dim strUri As String = VerifyTAKeyURL
        Dim dConnState As Long
        Dim Uri As System.Uri

        Try
            If InternetGetConnectedState(dConnState, 0) = False Then
                m_VerifyTemplAccKeyForm.DnTemplFailType = frmVerifyTemplAccKey.FailType.Connection
                RaiseEvent TAKeyVerificationFinished(False)
            Else
                m_TemplDownloadType = DownloadType.DnString
                strUri = strUri + "?TAKey=" + TAKey
                Uri = New Uri(strUri)
                m_wClient.DownloadStringAsync(Uri)
            End If

        Catch ex As Exception
            m_VerifyTemplAccKeyForm.DnTemplFailType = frmVerifyTemplAccKey.FailType.Others
            RaiseEvent TAKeyVerificationFinished(False)
        End Try

    End Sub

End Class

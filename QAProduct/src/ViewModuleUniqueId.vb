''' <summary>
''' Lists the unique ID of every module of the open plan, the profiles and the resource files,
''' which subscriptions and activation refer to.
''' </summary>
Public Class ViewModuleUniqueId

    Private m_MainForm As frmMain

    Public WriteOnly Property MainForm() As frmMain
        Set(ByVal value As frmMain)
            m_MainForm = value
        End Set
    End Property

    Private Sub ViewModuleUniqueId_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ModuleRow As DataRow

        With m_MainForm.IMDFileInst.DatabaseInst
            If .CheckIfTableExists("Profile") Then
                For Each ModuleRow In .ExecuteReader("SELECT ProfileName, UniqueID FROM Profile ORDER BY ProfileOrder").Rows
                    ModuleListView.Items.Add(ModuleRow("ProfileName").ToString).SubItems.AddRange(New String() {"Profile", ModuleRow("UniqueID").ToString})
                Next
            End If
            If .CheckIfTableExists("ResourceFiles") Then
                For Each ModuleRow In .ExecuteReader("SELECT ResTitle, UniqueID FROM ResourceFiles ORDER BY ResourceFilesID").Rows
                    ModuleListView.Items.Add(ModuleRow("ResTitle").ToString).SubItems.AddRange(New String() {"Resource", ModuleRow("UniqueID").ToString})
                Next
            End If
        End With
    End Sub

End Class

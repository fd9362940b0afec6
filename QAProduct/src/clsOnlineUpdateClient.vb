' Checks a web endpoint for a newer product version, can first sync the local subscription
' database, and launches an external updater to install an update. UpdateExists runs
' synchronously. For one product type it first calls UpdateSubDatFile, which sends the activated
' rows of sub.dat to a web service and writes the returned rows back into sub.dat. It then reads a
' YES-or-other reply and records the check date. ExecuteUpdate writes the updater's config file
' beside the executable, starts the updater and raises endall. oActivation must be set before
' UpdateExists for the subscription sync to run.
Imports BRADANOR_Product_Activation
Imports System.Web.Services
''' <summary>
''' class of interaction with the online Update Server wrapper
''' </summary>
''' <remarks></remarks>
Public Class clsOnlineUpdateClient

    ''' <summary>
    ''' The update endpoint answers a query built from product title, version code and assembly
    ''' version.
    ''' </summary>
    Private Const UpdateURL As String = "http://www.productvendor.example/ProductUpdate/Update.asp"
    Private Const FileUpdateURL As String = "http://www.productvendor.example/ProductUpdate/FileUpdates"

    ''' <summary>
    ''' Raised as the last step of ExecuteUpdate, after the updater process has been started.
    ''' </summary>
    Public Event endall As endallEventHandler
    ''' <summary>
    ''' Path of the production database, trimmed before UpdateSubDatFile opens it.
    ''' </summary>
    Public CNNPathFile As String = ""
    Public oActivation As clsActivation
    ''' <summary>
    ''' Set to True by UpdateSubDatFile when the service returns at least one subscription row;
    ''' nothing in this class sets it back to False.
    ''' </summary>
    Public NewConfigIsExist As Boolean = False
    Private wClient As System.Net.WebClient
    ''' <summary>
    ''' Trimmed text of the last update-check reply.
    ''' </summary>
    Private retString As String
    ''' <summary>
    ''' Update Sub.dat: compare our Sub.dat table with datas from server.
    '''  if there is some differences, create/update entries in production DB
    ''' </summary>
    ''' <remarks>it is executed sychronously</remarks>
    Private Sub UpdateSubDatFile()
        ' Stops without contacting the service when oActivation is unset, sub.dat has no subsinfo
        ' table or the product key is blank. A missing sub.dat raises error 400, which the Catch
        ' shows in a message box.
        Dim ws As New wsSubDat.wsGetSubcription
        Dim ds As New DataSet
        Dim dsRet As DataSet = Nothing
        Dim strSubDatPath As String = ""
        Try

            If oActivation Is Nothing = True Then Exit Sub

            'CHECK file presence (whether just registered)
            strSubDatPath = IO.Path.Combine(Application.StartupPath(), "sub.dat")
            If IO.File.Exists(strSubDatPath) = False Then
                Err.Raise(400, , "File " & strSubDatPath & " is missing.")
            End If

            'if sub.dat is present, use it
            'open SubDat db
            Dim clSubDat As New clsDatabase(strSubDatPath, "", "")
            Dim clProdDat As New clsDatabase(Me.CNNPathFile.Trim, "", "")

            If clSubDat.CheckIfTableExists("subsinfo") = False Then Exit Sub


            Dim ProdKey As String = ""
            ' The settings file is decrypted only long enough to read the product key and is then
            ' encrypted again.
            oActivation.PSettingsINI.DecryptPSINI()
            ProdKey = oActivation.PSettingsINI.ProductKey
            oActivation.PSettingsINI.EncryptPSINI(False)
            If ProdKey.Trim = "" Then Exit Sub

            'copy subsinfo table from the SubsDat database into dataset
            Const updSelectAll As String = "select * from subsinfo"
            Dim dtEasiSource As DataTable = clSubDat.ExecuteReader(updSelectAll)
            'create structure for yet non existing entries
            Dim dtTarget As DataTable = dtEasiSource.Clone()
            For Each drCurrEasi As DataRow In dtEasiSource.Rows
                If CBool(drCurrEasi.Item("ACTIVATED")) = True Then
                    Dim drNewEasiTarg As DataRow = dtTarget.NewRow
                    For Each dc As DataColumn In dtTarget.Columns
                        drNewEasiTarg.Item(dc.ColumnName) = drCurrEasi.Item(dc.ColumnName)
                    Next
                    dtTarget.Rows.Add(drNewEasiTarg)
                End If
            Next
            dtTarget.TableName = "SubsInfo"
            ds.DataSetName = "ds"
            ds.Tables.Add(dtTarget)
            dtEasiSource = Nothing

            Dim strErrMsg As String = ""
            Dim strStatMsg As String = ""

            Dim myRetInt As Integer = -1

            ' Return codes: -1 shows strErrMsg in a message box, 0 changes nothing, and 1 applies
            ' the Subcriptions table in dsRet.
            myRetInt = ws.GetSubcriptions(ProdKey, Date.Today, ds, dsRet, strErrMsg, strStatMsg)

            If myRetInt = -1 Then
                MsgBox("Get Error message in " & ws.Url & vbCrLf & strErrMsg, MsgBoxStyle.Information, "clsOnlineUpdateClient.UpdateSubDatFile")
            ElseIf myRetInt = 0 Then
            ElseIf myRetInt = 1 Then

                If dsRet.Tables("Subcriptions").Rows.Count > 0 Then
                    ' The flag is set as soon as rows come back, before any of them is applied.
                    NewConfigIsExist = True

                    For Each dr As DataRow In dsRet.Tables("Subcriptions").Rows
                        Dim RecNum As Integer = -1
                        ' Each returned row is matched to sub.dat by its trimmed UniqueID, with
                        ' single quotes doubled so the value fits inside the SQL literal.
                        Dim selCount As String = "select count(*) as totrec from SubsInfo where UniqueID='" & dr("UniqueID").ToString.Trim.Replace("'", "''") & "'"
                        Dim dtNumRec As DataTable = clSubDat.ExecuteReader(selCount)
                        Dim strSQL As String = ""
                        ' An existing row is activated with the returned ActivationCode when DEL
                        ' is N, and otherwise deactivated with its code cleared. A batch flag of Y
                        ' maps to TRUE and anything else to FALSE. For example, DEL=Y for UniqueID
                        ' X sets activated FALSE and UnlockCode to empty for X.
                        If dtNumRec Is Nothing = False AndAlso dtNumRec.Rows.Count > 0 AndAlso dtNumRec.Rows(0).Item("totrec") > 0 Then
                            'there is a record in Sub table
                            If dr.Item("DEL") = "N" Then
                                'update record
                                strSQL = "update SubsInfo" & _
                                        " set " & _
                                        " activated = TRUE, " & _
                                        " UnlockCode = '" & dr.Item("ActivationCode").ToString.Replace("'", "''") & "', " & _
                                        " IsBatchUnlockCode = " & IIf(dr.Item("isBatchActivation") = "Y", "TRUE", "FALSE") & _
                                        " where UniqueID = '" & dr.Item("UniqueID").ToString.Trim.Replace("'", "''") & "'"
                            Else
                                'update record
                                strSQL = "update SubsInfo" & _
                                        " set " & _
                                        " activated = FALSE, " & _
                                        " UnlockCode = '', " & _
                                        " IsBatchUnlockCode = FALSE " & _
                                        " where UniqueID = '" & dr.Item("UniqueID").ToString.Trim.Replace("'", "''") & "'"
                            End If
                            'update record
                            clSubDat.ExecuteNonQuery(strSQL)
                        ElseIf dtNumRec Is Nothing = False AndAlso dtNumRec.Rows.Count > 0 AndAlso dtNumRec.Rows(0).Item("totrec") = 0 Then
                            'if no row of that uniqueID exist, only insert new data
                            strSQL = " insert into SubsInfo (UniqueID, ModuleType, Activated, UnlockCode, IsBatchUnlockCode) " & _
                                     " values ('" & dr.Item("UniqueID").ToString.Replace("'", "''") & "', 'Profile', TRUE, '" & dr.Item("ActivationCode").ToString.Replace("'", "''") & "', " & IIf(dr.Item("IsBatchActivation") = "Y", "TRUE", "FALSE") & " ) "
                            ' A UniqueID not yet in sub.dat is inserted as an activated row with
                            ' ModuleType Profile.
                            clSubDat.ExecuteNonQuery(strSQL)
                        End If
                    Next dr
                End If

            End If

        Catch ex As Exception
            ' Any failure, including the missing-file error above, is shown to the user rather
            ' than rethrown, so UpdateExists goes on to the version check.
            MsgBox(ex.Message, MsgBoxStyle.Information, "Runtime Error in clsOnlineUpdateClient.UpdateSubDatFile")
        End Try

    End Sub

    ''' <summary>
    ''' call the code of a web service, verifying the existence of updates ofr a given product
    ''' </summary>
    ''' <param name="ProdTitle">name of the product</param>
    ''' <param name="VersionCode">version major and minor</param>
    ''' <param name="AssemVersion">full assembly version (if products_table is synhronised with daily builds)</param>
    ''' <returns>true if a newer version is present</returns>
    Public Function UpdateExists(ByVal ProdTitle As String, ByVal VersionCode As String, ByVal AssemVersion As String) As Boolean
        ' Returns True only when the trimmed ASCII reply equals YES, ignoring case; any exception,
        ' including a network failure, gives False.
        Try

            Dim UpdateURLStr As String = UpdateURL

            If gbProdType = ProductType.CN Then
                'update of Sub.dat 
                UpdateSubDatFile()
            End If


            wClient = New System.Net.WebClient
            Dim myDataBuffer As Byte()
            myDataBuffer = wClient.DownloadData(UpdateURLStr & "?ProdTitle=" & ProdTitle.Replace("&", "*") & _
                                                "&VersionCode=" & VersionCode & "&AssemVersion=" & AssemVersion)
            retString = Trim(System.Text.Encoding.ASCII.GetString(myDataBuffer))

            If retString.ToUpper = "YES" Then
                UpdateExists = True
            Else
                UpdateExists = False
            End If

            ' The check date is stored only when IsNewPiracy is False, and only after a reply has
            ' arrived, since an exception above skips this step.
            If IsNewPiracy = False Then
                SetUpdateCheckDate()
            End If

            Return UpdateExists
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' endall carries no arguments.
    ''' </summary>
    Public Delegate Sub endallEventHandler()

    ''' <summary>
    ''' Deletes any existing updater config and writes a new one. It names the process to wait for,
    ''' the folder of the executable as base path, AssemblyName.exe as the program to start, and a
    ''' package named AssemblyName_AssemblyVersion.msi. For example, App and 3.2 give App_3.2.msi
    ''' and App.exe.
    ''' </summary>
    Public Sub ExecuteUpdate(ByVal AssemblyName As String, ByVal AssemblyVersion As String)

        Dim AppExt As String = AssemblyName & ".exe"

        If IO.File.Exists(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\MAUS ClientUpdater.exe.config") Then
            IO.File.Delete(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\MAUS ClientUpdater.exe.config")
        End If

        Dim stream1 As New System.IO.StreamWriter(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\MAUS ClientUpdater.exe.config", False)
        stream1.WriteLine("<?xml version=""1.0"" encoding=""utf-8"" ?>")
        stream1.WriteLine("<configuration>")
        stream1.WriteLine(vbTab & "<appSettings>")
        stream1.WriteLine(vbTab & vbTab & "<add key=""Update"" value=""1"" />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""ProcessName"" value=""" & AssemblyName & """ />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""WaitParentToExit"" value=""1"" />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""KillParentAfterWait"" value=""1"" />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""UpdateURL"" value=""http://www.productvendor.example/ProductUpdate/FileUpdates/" & AssemblyName & "_" & AssemblyVersion & ".msi"" />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""BasePath"" value=""" & System.IO.Path.GetDirectoryName(Application.ExecutablePath) & """ />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""StartExe"" value=""" & AppExt & """ />")
        stream1.WriteLine(vbTab & vbTab & "<add key=""KillParentAfterWait"" value=""1"" />")
        stream1.WriteLine(vbTab & "</appSettings>")
        stream1.WriteLine("</configuration>")
        stream1.Flush()
        stream1.Close()

        ' Waits one second after the config is closed before starting the updater; endall is
        ' raised only after Process.Start returns.
        Threading.Thread.Sleep(1000)
        Process.Start(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\MAUS ClientUpdater.exe")
        RaiseEvent endall()

    End Sub

    ''' <summary>
    ''' Private overload used by UpdateExists. It decrypts the settings INI to a temporary file with
    ''' a GUID name so that several instances can run at once. It then writes the current day, month
    ''' and year under Update Info, encrypts the file back over the original and deletes the
    ''' temporary copy. A missing settings file or any failure ends the method silently.
    ''' </summary>
    Private Sub SetUpdateCheckDate()

        Try
            If IO.File.Exists(Application.StartupPath & "\" & PSettingsINIFileName) = False Then
                Exit Sub
            End If

            'Get random file name (this allows for multiple instances to be run together
            Dim tmpFile As String = Guid.NewGuid.ToString()
            If Not clsCommonMod.DecryptFile(Application.StartupPath & "\" & PSettingsINIFileName, Decrypted_FileDir & "\" & tmpFile & ".ini") Then
                Throw New Exception("File Decryption failed!")
            End If

            INIAcc.INIWrite(Decrypted_FileDir & "\" & tmpFile & ".ini", "Update Info", "Update Check Day", CStr(Date.Now.Day))
            INIAcc.INIWrite(Decrypted_FileDir & "\" & tmpFile & ".ini", "Update Info", "Update Check Month", CStr(Date.Now.Month))
            INIAcc.INIWrite(Decrypted_FileDir & "\" & tmpFile & ".ini", "Update Info", "Update Check Year", CStr(Date.Now.Year))

            If Not clsCommonMod.EncryptFile(Decrypted_FileDir & "\" & tmpFile & ".ini", Application.StartupPath & "\" & PSettingsINIFileName) Then
                Throw New Exception("File Encryption failed!")
            End If


            If IO.File.Exists(Decrypted_FileDir & "\" & tmpFile & ".ini") Then Kill(Decrypted_FileDir & "\" & tmpFile & ".ini")

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Public overload that stores the full current date and time through the clsActivation
    ''' settings object. Nothing is written when decryption reports failure, and exceptions are
    ''' shown in a message box.
    ''' </summary>
    Public Sub SetUpdateCheckDate(ByVal ActivationInst As clsActivation)
        Try
            If ActivationInst.PSettingsINI.DecryptPSINI() = True Then
                ActivationInst.PSettingsINI.UpdateCheckDate = Date.Now
                ActivationInst.PSettingsINI.EncryptPSINI(True)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in SetUpdateCheckDate", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

End Class

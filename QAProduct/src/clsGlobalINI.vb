Public Class clsGlobalINI

    ''' <summary>
    ''' The getter returns a cached flag that stays False until GetSetAppInfoInINI loads it.
    ''' </summary>
    Public Property TipofTheDay() As Boolean
        Get
            Return m_TipofTheDay
        End Get
        Set(ByVal value As Boolean)
            m_TipofTheDay = value
            ' Concatenation turns the Boolean into True or False, giving for example SET Display =
            ' True; with no WHERE clause every row changes, and the table gets one row when
            ' GetSetAppInfoInINI creates it.
            GlobalINIDBInst.ExecuteNonQuery("UPDATE TipofTheDay SET Display = " & value)
        End Set
    End Property

    Public ReadOnly Property QuickStartGuideString() As String
        Get
            Return m_QuickStartGuideString
        End Get
    End Property
    Public ReadOnly Property GlobalINIDBInst() As clsDatabase
        Get
            Return m_GlobalINIDBInst
        End Get
    End Property
    ''' <summary>
    ''' Saved as the text Show or Hide, matching the case-insensitive SHOW check used when the flag
    ''' is read back.
    ''' </summary>
    Public Property DoDisplayUG() As Boolean
        Get
            Return m_DoDisplayUG
        End Get
        Set(ByVal value As Boolean)
            m_DoDisplayUG = value
            If value Then
                m_GlobalINIDBInst.ExecuteNonQuery("UPDATE QuickStartGuide SET Display = 'Show'")
            Else
                m_GlobalINIDBInst.ExecuteNonQuery("UPDATE QuickStartGuide SET Display = 'Hide'")
            End If
        End Set
    End Property
    Public Sub New(ByVal GlobalINIPath As String)
        '' A PK Database doesn't need a password 
        m_GlobalINIDBInst = New clsDatabase(GlobalINIPath, "", "")
        m_TempTern = New SubSystems.TE.Tern()
    End Sub
    ''' <summary>
    ''' Creates each settings table with a default row when it is missing, otherwise loads the flag
    ''' from its first row; the first exception skips every later step.
    ''' </summary>
    Public Sub GetSetAppInfoInINI()
        Try
            Dim dt As DataTable
            If Not m_GlobalINIDBInst.CheckIfTableExists("QuickStartGuide") Then
                m_GlobalINIDBInst.ExecuteNonQuery("CREATE TABLE QuickStartGuide (GuideText MEMO, Display TEXT(10))")
                m_GlobalINIDBInst.ExecuteNonQuery("INSERT INTO QuickStartGuide(GuideText, Display) VALUES ('', 'Show')")
                m_DoDisplayUG = True
            Else
                dt = m_GlobalINIDBInst.ExecuteReader("SELECT * FROM QuickStartGuide")
                ' Any case counts: show becomes SHOW and gives True, while Hide or an empty value
                ' gives False; an empty table throws here.
                If dt.Rows(0)("Display").ToString().ToUpper() = "SHOW" Then
                    m_DoDisplayUG = True
                Else
                    m_DoDisplayUG = False
                End If
            End If
            ' AndAlso checks the field only when the table exists, so the column is added only
            ' when absent.
            If m_GlobalINIDBInst.CheckIfTableExists("ConsultantDetails") AndAlso _
                Not m_GlobalINIDBInst.DoesFieldExist("ConsultantDetails", "WebAddress") Then
                m_GlobalINIDBInst.ExecuteNonQuery("ALTER TABLE ConsultantDetails ADD WebAddress TEXT(50)")
                ' Existing rows get an empty string rather than null.
                m_GlobalINIDBInst.ExecuteNonQuery("UPDATE ConsultantDetails SET WebAddress = ''")
            End If

            If Not m_GlobalINIDBInst.CheckIfTableExists("TipofTheDay") Then
                m_GlobalINIDBInst.ExecuteNonQuery("CREATE TABLE TipofTheDay (Display BIT)")
                m_GlobalINIDBInst.ExecuteNonQuery("INSERT INTO TipofTheDay(Display) VALUES (1)")
                m_TipofTheDay = True
            Else
                dt = m_GlobalINIDBInst.ExecuteReader("SELECT * FROM TipofTheDay")
                ' CBool makes any nonzero stored value True.
                m_TipofTheDay = CBool(dt.Rows(0)("Display"))
            End If
        Catch ex As Exception
            ' Errors are shown and swallowed, so callers cannot tell that loading failed and the
            ' flags keep their earlier values.
            MessageBox.Show(ex.Message, "Error in GetSetAppInfoInINI", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private m_GlobalINIDBInst As clsDatabase
    Private m_QuickStartGuideString As String
    Private m_DoDisplayUG As Boolean
    Private m_TempTern As SubSystems.TE.Tern
    Private m_TipofTheDay As Boolean

End Class

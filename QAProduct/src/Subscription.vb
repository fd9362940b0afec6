Option Explicit On
Option Strict On
Imports System.Data
Imports BRADANOR_Product_Activation

Public Class Subscription
#Region "Variables"
    ''' <summary>
    ''' Shared connection used for the Profile and ResourceFiles lookups; it must be assigned before
    ''' any method here runs, since nothing in this class creates it.
    ''' </summary>
    Public Shared imdDatabase As clsDatabase
    ''' <summary>
    ''' Shared connection for the SubsInfo and BatchInfo tables, which every method here reads or
    ''' writes; like imdDatabase, it is assigned from outside.
    ''' </summary>
    Public Shared subsDatabase As clsDatabase
    ''' <summary>
    ''' True when the last UniqueIDExists call could not complete its lookups.
    ''' </summary>
    Private Shared uniqueIdCheckFailed As Boolean
#End Region

    ''' <summary>
    ''' Looks for the ID in four tables across both connections and returns True at the first hit,
    ''' so the later queries are skipped; single quotes are doubled inside each literal so an ID
    ''' like O'Neil still matches.
    ''' </summary>
    Public Shared Function UniqueIDExists(ByVal uniqueId As String) As Boolean
        uniqueIdCheckFailed = False
        Try
            Dim sqlQuery As String

            sqlQuery = "SELECT * FROM Profile WHERE UniqueID = '" & Replace(uniqueId, "'", "''") & "'"
            Dim dt As DataTable = imdDatabase.ExecuteReader(sqlQuery)
            If dt.Rows.Count > 0 Then Return True

            sqlQuery = "SELECT * FROM ResourceFiles WHERE UniqueID = '" & Replace(uniqueId, "'", "''") & "'"
            dt = imdDatabase.ExecuteReader(sqlQuery)
            If dt.Rows.Count > 0 Then Return True

            sqlQuery = "SELECT * FROM SubsInfo WHERE UniqueID = '" & Replace(uniqueId, "'", "''") & "'"
            dt = subsDatabase.ExecuteReader(sqlQuery)
            If dt.Rows.Count > 0 Then Return True

            sqlQuery = "SELECT * FROM BatchInfo WHERE UniqueID = '" & Replace(uniqueId, "'", "''") & "'"
            dt = subsDatabase.ExecuteReader(sqlQuery)
            If dt.Rows.Count > 0 Then Return True

            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in UniqueIDExists", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' Any failure counts as the ID being taken, so a key that was never checked is not
            ' accepted; GenerateNewBatchQuoteNumber stops drawing keys when the lookup failed.
            uniqueIdCheckFailed = True
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Adds a BatchInfo row holding only the ID and quote; errors are shown and swallowed, so
    ''' GenerateNewBatchQuoteNumber still returns the quote even if this insert failed.
    ''' </summary>
    Public Shared Sub RegisterUniqueIdAndQuoteNoInBatchInfo(ByVal uniqueId As String, ByVal quoteNumber As String)
        Try
            Dim sqlQuery As String
            sqlQuery = "INSERT INTO BatchInfo (UniqueID, QuoteNumber) VALUES ('" & Replace(uniqueId, "'", "''") & "', '" & Replace(quoteNumber, "'", "''") & "')"
            subsDatabase.ExecuteNonQuery(sqlQuery)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in RegisterUniqueIdAndQuoteNoInBatchInfo", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the quote of the newest batch row while it has no unlock code, and otherwise a
    ''' freshly registered one; for example, a last row with quote Q1 and a null or empty UnlockCode
    ''' gives Q1, while UnlockCode X adds a new row and returns its quote.
    ''' </summary>
    Public Shared Function GetBatchQuoteNumber(ByVal piracy As clsPiracy) As String
        Try
            'Start by deleting possible damaged records in BatchInfo (QuoteNumber that is Dbnull)
            Dim sqlQuery As String
            Dim dr As DataRow
            Dim dt As DataTable
            Dim batchQuoteNo As String

            'If the very last record in BatchInfo table has a QuoteNumber with DbNull, we delete that record.
            'We do the same if the very last record BatchInfo table has a QuoteNumber that is empty.
            sqlQuery = "SELECT * FROM BatchInfo ORDER BY BatchInfoID ASC"
            dt = subsDatabase.ExecuteReader(sqlQuery)
            If dt.Rows.Count > 0 Then
                ' Only the newest row by BatchInfoID is examined, so a null or empty quote in an
                ' earlier row is left in place.
                dr = dt.Rows(dt.Rows.Count - 1)
                If IsDBNull(dr("QuoteNumber")) = True Then
                    Dim ID As Integer = CInt(dr("BatchInfoID"))
                    sqlQuery = "DELETE FROM BatchInfo WHERE BatchInfoID = " & ID
                    subsDatabase.ExecuteNonQuery(sqlQuery)
                ElseIf String.IsNullOrEmpty(dr("QuoteNumber").ToString) Then
                    Dim ID As Integer = CInt(dr("BatchInfoID"))
                    sqlQuery = "DELETE FROM BatchInfo WHERE BatchInfoID = " & ID
                    subsDatabase.ExecuteNonQuery(sqlQuery)
                End If
            End If

            ' Read again because the delete may have removed the last row, which makes the
            ' previous row the one to inspect.
            sqlQuery = "SELECT * FROM BatchInfo ORDER BY BatchInfoID ASC"
            dt = subsDatabase.ExecuteReader(sqlQuery)

            'If no records exist in BatchInfo, we generate a new unique key and quote
            'If the very last record BatchInfo table has a QuoteNumber with a value and a UnlockCode is found, we still generate a new UniqueID and QuoteNumber
            'otherwise we just return the current QuoteNumber
            If dt.Rows.Count > 0 Then
                dr = dt.Rows(dt.Rows.Count - 1)
                ' DBNull is checked first because CStr on a DBNull value throws.
                If IsDBNull(dr("UnlockCode")) = False Then
                    If String.IsNullOrEmpty(CStr(dr("UnlockCode"))) = False Then
                        batchQuoteNo = GenerateNewBatchQuoteNumber(piracy)
                    Else
                        batchQuoteNo = dr("QuoteNumber").ToString
                    End If
                Else
                    batchQuoteNo = dr("QuoteNumber").ToString
                End If
            Else
                batchQuoteNo = GenerateNewBatchQuoteNumber(piracy)
            End If

            Return batchQuoteNo

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in GetBatchQuoteNumber", MessageBoxButtons.OK, _
                            MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            ' An empty string tells callers that it failed, after the message box has been shown.
            Return String.Empty
        End Try
    End Function

    Private Shared Function GenerateNewBatchQuoteNumber(ByVal piracy As clsPiracy) As String
        Dim uniqueId As String
        Dim quoteNumber As String
        Do
            uniqueId = GetUniqueKey()
        Loop Until (UniqueIDExists(uniqueId) = False) OrElse uniqueIdCheckFailed
        If uniqueIdCheckFailed Then Return String.Empty
        quoteNumber = piracy.GenerateSerialCode2(uniqueId)
        RegisterUniqueIdAndQuoteNoInBatchInfo(uniqueId, quoteNumber)
        Return quoteNumber
    End Function

End Class

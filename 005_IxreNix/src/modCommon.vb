' Helpers for building SQL Server command parameters and reading numbers back from the database.
' BuildParameter makes a SqlParameter and, when pblnCheckNull is set, sends zero or empty values
' as DBNull. CheckDateRange turns non-dates and dates outside 1/1/1900 to 12/31/2079 into an empty
' string. Passing that result to BuildParameter as a DateTime with pblnCheckNull then sends
' DBNull. CheckNumericNull turns a DBNull read back into 0.
Imports System.Data.SqlClient

Module modCommon

    Public Function BuildParameter(ByVal pstrParmName As String, ByVal penumType As SqlDbType, _
        ByVal pintSize As Integer, ByVal penumDirection As ParameterDirection, _
        Optional ByVal pvarValue As Object = Nothing, Optional ByVal pblnCheckNull As Boolean = False) As SqlParameter
        '-----------------------------------------------------------
        'Build a generic parameter object
        '-----------------------------------------------------------
        Try
            Dim tParm As SqlParameter

            tParm = New SqlParameter(pstrParmName, penumType, pintSize)
            tParm.Direction = penumDirection

            'If the value passed was nothing, make sure to set parmnullable to true
            If (penumDirection = ParameterDirection.Output Or penumDirection = ParameterDirection.InputOutput) _
                    And (pvarValue Is Nothing) Then
                tParm.IsNullable = True
                tParm.Value = DBNull.Value
            Else
                tParm.Value = pvarValue
            End If

            If pblnCheckNull = True Then
                Select Case penumType
                    Case SqlDbType.Int, SqlDbType.SmallInt, SqlDbType.Bit
                        ' Zero counts as no value here: an Int, SmallInt or Bit of 0, or False
                        ' (which Convert.ToInt32 turns into 0), is sent as DBNull.
                        If Convert.ToInt32(pvarValue) = 0 Then
                            tParm.Value = System.DBNull.Value
                        End If

                    Case SqlDbType.Money
                        ' The parsed number is compared, so "0.00" also becomes DBNull.
                        If Double.Parse(pvarValue.ToString) = 0 Then
                            tParm.Value = System.DBNull.Value
                        End If

                    Case SqlDbType.VarChar, SqlDbType.Char
                        If pvarValue.ToString = "" Then
                            tParm.Value = System.DBNull.Value
                        End If

                    Case SqlDbType.SmallDateTime, SqlDbType.DateTime
                        If pvarValue.ToString = "" Then
                            tParm.Value = System.DBNull.Value
                        End If
                End Select
            End If
            BuildParameter = tParm
        Catch exc As System.Exception
            Throw exc
        End Try
    End Function

    Function CheckDateRange(ByVal Value As Object) As Object
        'If the date value is out of range for the min datetime value 1/1/1900 return an empty string
        If IsDate(Value) Then
            ' Both bounds are inclusive, so exactly 1/1/1900 or 12/31/2079 is returned unchanged.
            If CDate(Value) < CDate("1/1/1900") Then
                Return ""
            ElseIf CDate(Value) > CDate("12/31/2079") Then
                Return ""
            Else
                Return Value
            End If
        Else
            Return ""
        End If
    End Function

    Public Function CheckNumericNull(ByVal Value As Object) As Integer
        If IsDBNull(Value) Then
            Return 0
        Else
            ' Any non-null value goes through CInt, so "12" gives 12 and 2.5 rounds to 2.
            Return CInt(Value)
        End If
    End Function

End Module

' Reads a nullable date column from a SQL Server Compact reader, giving Date.MinValue when the
' column holds DBNull.
Imports System
Imports System.Data
Imports System.Data.SqlServerCe

Namespace bralerel.sqlce
Module bralerel

    Public Function GetDateValue(pDR As SqlCeDataReader, pField As String) As Date

        Dim dtRetVal As Date = Date.MinValue

        If Not IsDBNull(pDR.GetValue(pDR.GetOrdinal(pField))) Then
            dtRetVal = pDR.GetDateTime(pDR.GetOrdinal(pField))
        End If

        Return dtRetVal

    End Function


End Module
End Namespace

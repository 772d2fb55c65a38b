Imports System.IO

''' <summary>
''' The program's data files: each a DataSet written as XML with its schema, so that empty tables
''' and column types survive a reload.
''' </summary>
Module modData

    ''' <summary>Loads strFile into a new DataSet; FileList receives the name of the file read.</summary>
    Friend Function LoadXMLdata(strFile As String, ByRef ds As DataSet, Optional ByRef FileList() As String = Nothing, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            Dim dsNew As New DataSet
            dsNew.ReadXml(strFile, XmlReadMode.ReadSchema)
            dsNew.AcceptChanges()
            ds = dsNew
            FileList = {strFile}
            Return True
        Catch ex As Exception
            ErrMsg = "FUNCTION:  LoadXMLdata -- " & strFile & " -- " & ex.Message
            Return False
        End Try
    End Function

    Friend Function SaveXMLdata(strFile As String, ds As DataSet, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            ds.WriteXml(strFile, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            ErrMsg = "FUNCTION:  SaveXMLdata -- " & strFile & " -- " & ex.Message
            Return False
        End Try
    End Function

    Private Function FindRow(tbl As DataTable, KeyColumn As String, Key As String) As DataRow
        For Each row As DataRow In tbl.Rows
            If row.RowState <> DataRowState.Deleted AndAlso CStr(row(KeyColumn)) = Key Then Return row
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Gets the ValueColumn of the row whose KeyColumn is Key. A missing row gives the default
    ''' when there is one, and an error when there is none.
    ''' </summary>
    Friend Function GetDataSetValue(ds As DataSet, Table As String, KeyColumn As String, Key As String, ValueColumn As String, ByRef Value As String, Optional DefaultValue As String = Nothing, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            Dim row As DataRow = FindRow(ds.Tables(Table), KeyColumn, Key)
            If row IsNot Nothing Then
                Value = If(IsDBNull(row(ValueColumn)), "", CStr(row(ValueColumn)))
            ElseIf DefaultValue IsNot Nothing Then
                Value = DefaultValue
            Else
                Throw New ApplicationException("'" & Key & "' not found in table '" & Table & "'.")
            End If
            Return True
        Catch ex As Exception
            ErrMsg = "FUNCTION:  GetDataSetValue -- " & ex.Message
            Return False
        End Try
    End Function

    ''' <summary>Sets the ValueColumn of the row whose KeyColumn is Key, adding the row if it is missing.</summary>
    Friend Function SetDataSetValue(ds As DataSet, Table As String, KeyColumn As String, Key As String, ValueColumn As String, Value As String, Optional ByRef ErrMsg As String = "") As Boolean
        Try
            Dim tbl As DataTable = ds.Tables(Table)
            Dim row As DataRow = FindRow(tbl, KeyColumn, Key)
            If row Is Nothing Then
                row = tbl.NewRow
                row(KeyColumn) = Key
                tbl.Rows.Add(row)
            End If
            row(ValueColumn) = Value
            ds.AcceptChanges()
            Return True
        Catch ex As Exception
            ErrMsg = "FUNCTION:  SetDataSetValue -- " & ex.Message
            Return False
        End Try
    End Function

End Module

' Replaces the members of the ExcelDataReader 2.x reader that version 3.6.0 no longer has
' (IsFirstRowAsColumnNames and AsDataSet); the reading itself is handed on to ExcelDataReader 3.6.0.
Imports System.Data
Imports System.IO

Namespace ExcelDataReader2
    ''' <summary>
    ''' Unlike ExcelDataReader 2.x, whose IExcelDataReader extends IDataReader and also has Name,
    ''' ResultsCount, IsValid, ExceptionMessage and an AsDataSet overload, this stub's interface has
    ''' only these five members and Dispose.
    ''' </summary>
    Public Interface IExcelDataReader
        Inherits IDisposable
        Property IsFirstRowAsColumnNames As Boolean
        Function AsDataSet() As DataSet
        Function Read() As Boolean
        Function GetDateTime(i As Integer) As Date
        Sub Close()
    End Interface

    Public Class ExcelReaderFactory
        Public Shared Function CreateBinaryReader(stream As Stream) As IExcelDataReader
            Return New Reader(ExcelDataReader.ExcelReaderFactory.CreateBinaryReader(stream))
        End Function

        Public Shared Function CreateOpenXmlReader(stream As Stream) As IExcelDataReader
            Return New Reader(ExcelDataReader.ExcelReaderFactory.CreateOpenXmlReader(stream))
        End Function
    End Class

    Friend Class Reader
        Implements IExcelDataReader
        Private ReadOnly inner As ExcelDataReader.IExcelDataReader

        Public Sub New(inner As ExcelDataReader.IExcelDataReader)
            Me.inner = inner
        End Sub

        Public Property IsFirstRowAsColumnNames As Boolean Implements IExcelDataReader.IsFirstRowAsColumnNames

        ''' <summary>Every sheet as a table; afterwards Read starts again at the first row of the first sheet.</summary>
        Public Function AsDataSet() As DataSet Implements IExcelDataReader.AsDataSet
            Dim result As New DataSet
            inner.Reset()
            Do
                Dim table As New DataTable(inner.Name)
                Dim first = True
                While inner.Read()
                    If first Then
                        For c = 0 To inner.FieldCount - 1
                            Dim name = If(IsFirstRowAsColumnNames, Convert.ToString(inner.GetValue(c)), "")
                            If name = "" OrElse table.Columns.Contains(name) Then name = "Column" & c
                            table.Columns.Add(name, GetType(Object))
                        Next
                    End If
                    If Not (first And IsFirstRowAsColumnNames) Then
                        Dim values(inner.FieldCount - 1) As Object
                        For c = 0 To inner.FieldCount - 1
                            values(c) = inner.GetValue(c)
                        Next
                        table.Rows.Add(values)
                    End If
                    first = False
                End While
                result.Tables.Add(table)
            Loop While inner.NextResult()
            inner.Reset()
            Return result
        End Function

        Public Function Read() As Boolean Implements IExcelDataReader.Read
            Return inner.Read()
        End Function

        Public Function GetDateTime(i As Integer) As Date Implements IExcelDataReader.GetDateTime
            Return inner.GetDateTime(i)
        End Function

        Public Sub Close() Implements IExcelDataReader.Close
            inner.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            inner.Dispose()
        End Sub
    End Class
End Namespace

' Stand-in for the QuaneDex host's data helpers.
Namespace Data

    ''' <summary>
    ''' stTTB and DataString are both the host's text type.
    ''' </summary>
    Public Enum SODataTypeEnum
        DataString = 1
        stTTB = DataString
        DataString500
        DataInteger
        DataBoolean
        dataDate
    End Enum

    Public Class SODataHelper
        ''' <summary>
        ''' The name of the DataSet's extended property that names the table the host exports.
        ''' </summary>
        Public Const ExportTableProperty As String = "ExportTable"

        Public Function CreateColumn(ByVal Name As String, ByVal DataType As SODataTypeEnum) As DataColumn
            Dim c As New DataColumn(Name)
            Select Case DataType
                Case SODataTypeEnum.DataString
                    c.DataType = GetType(String)
                Case SODataTypeEnum.DataString500
                    c.DataType = GetType(String)
                    c.MaxLength = 500
                Case SODataTypeEnum.DataInteger
                    c.DataType = GetType(Integer)
                Case SODataTypeEnum.DataBoolean
                    c.DataType = GetType(Boolean)
                Case SODataTypeEnum.dataDate
                    c.DataType = GetType(Date)
            End Select
            Return c
        End Function

        Public Sub MarkColumnAsPrimaryKey(ByVal Table As DataTable, ByVal ColumnName As String)
            Table.PrimaryKey = New DataColumn() {Table.Columns(ColumnName)}
        End Sub

        Public Sub MarkExportTable(ByVal TableName As String, ByVal Data As DataSet)
            Data.ExtendedProperties(ExportTableProperty) = TableName
        End Sub

        ''' <summary>
        ''' The places where FindExpression occurs in Text, as plain text with case ignored.
        ''' </summary>
        Public Function Find(ByVal Text As String, ByVal FindExpression As String) As MatchCollection
            Return Regex.Matches(If(Text, ""), Regex.Escape(FindExpression), RegexOptions.IgnoreCase)
        End Function
    End Class
End Namespace

' Maps an object to and from DataTable rows by reflection. BuildColumns adds one column for each
' public field and each readable and writable property, in a table named after the runtime type.
' SaveToRow and LoadFromRow hand the value copying to Utility.RALMETECClassAutomation. Every
' table-level method builds or finds its table through BuildColumns and GetTableName, then goes
' through those two row methods.
Option Strict Off
Option Explicit On
Public Class RiskBase

    ''' <summary>
    ''' The empty getter returns Nothing here, so callers get an application only from an overriding
    ''' class.
    ''' </summary>
    Friend Overridable ReadOnly Property RiskApplication() As RiskApplication
        Get

        End Get
    End Property
    Friend Overridable Function CreateTable() As DataTable
        Return BuildColumns(New DataTable(GetTableName))
    End Function

    Friend Overridable Function GetTableName() As String
        ' The runtime type name is used, so a subclass such as RiskGroup gets a table named
        ' "RiskGroup".
        Return Me.GetType.Name
    End Function

    Friend Overridable Function WriteTo(ByVal t As DataTable) As DataTable
        Dim r As DataRow
        r = t.NewRow()
        SaveToRow(r)
        t.Rows.Add(r)
        Return t
    End Function

    Friend Overridable Sub ReadFrom(ByVal t As DataTable)
        Dim r As DataRow
        ' Every row is loaded onto this same object, so the values of the last row are the ones
        ' that remain.
        For Each r In t.Rows
            LoadFromRow(r)
        Next

    End Sub

    Public Overridable Function ToDataSet() As DataSet
        Dim t As DataTable
        Dim r As DataRow
        Dim d As New DataSet
        t = BuildColumns(d.Tables.Add(GetTableName))
        r = t.NewRow()
        SaveToRow(r)
        t.Rows.Add(r)
        Return d
    End Function

    Public Overridable Sub FromDataSet(ByVal d As DataSet)
        Dim t As DataTable
        t = d.Tables(GetTableName)
        ' This throws if the DataSet has no table with this name, or if that table has no rows.
        LoadFromRow(t.Rows(0))
    End Sub

    Public Overridable Function BuildColumns(ByVal t As DataTable) As DataTable

        Dim f As System.Reflection.FieldInfo
        Dim p As System.Reflection.PropertyInfo

        Try
            For Each f In Me.GetType().GetFields()
                If f.IsPublic Then
                    Try
                        ' Columns added by name alone have the String type. A duplicate name
                        ' throws, and the inner Try skips it so later members are still added.
                        t.Columns.Add(f.Name)
                    Catch

                    End Try
                End If

            Next
        Catch
        End Try

        Try
            For Each p In Me.GetType().GetProperties()
                If p.CanRead And p.CanWrite Then
                    Try
                        t.Columns.Add(p.Name)
                    Catch
                    End Try
                End If
            Next
        Catch
        End Try

        Return t

    End Function
    Public Sub LoadFromRow(ByVal R As DataRow)
        With New Utility.RALMETECClassAutomation
            .ReadFromRow(Me, R)
        End With
    End Sub
    Public Function SaveToRow(ByVal R As DataRow) As DataRow

        With New Utility.RALMETECClassAutomation
            .WriteToRow(Me, R)
            Return R
        End With

    End Function

End Class

' Copies values between a DataRow and the public fields or properties of an object whose names
' match the row's column names, using reflection. ReadFromRow passes each cell to
' SetPropertyValue, which coerces it to the member's type before assigning it, and WriteToRow
' reads each member back through GetPropertyValue. Both loops swallow failures per column, so a
' column with no matching member, or a value that cannot be assigned, leaves that member or cell
' untouched. The IsPrimitive overloads treat runtime primitives, enums and the listed types such
' as String, Decimal and DateTime as simple values.
Imports System.Reflection
Imports System.Data

Namespace Utility
#Region "RALMETECClassAutomation"
Friend NotInheritable Class RALMETECClassAutomation


    Friend Function IsPrimitive(ByVal m As PropertyInfo) As Boolean
        Return m.PropertyType.IsPrimitive Or IsPrimitiveByDefault(m.PropertyType.FullName) Or m.PropertyType.IsEnum
    End Function
    Friend Function IsPrimitive(ByVal m As FieldInfo) As Boolean
        Return m.FieldType.IsPrimitive Or IsPrimitiveByDefault(m.FieldType.FullName) Or m.FieldType.IsEnum
    End Function
    ''' <summary>
    ''' Any name not listed falls through to the default False; for example, the full name of a
    ''' Nullable(Of Integer) member is the generic Nullable name, so it is not counted.
    ''' </summary>
    Private Function IsPrimitiveByDefault(ByVal TypeName As String) As Boolean
        Select Case TypeName
            Case "System.Boolean" : Return True
            Case "System.Integer" : Return True
            Case "System.String" : Return True
            Case "System.Int32" : Return True
            Case "System.Int16" : Return True
            Case "System.Int64" : Return True
            Case "System.Single" : Return True
            Case "System.Decimal" : Return True
            Case "System.Double" : Return True
            Case "System.DateTime" : Return True
        End Select
    End Function

    Friend Sub SetPropertyValue(ByVal o As Object, ByVal PropertyName As String, ByVal Value As Object)
        Dim ObjectType As Type
        Try
            ' Only the first member with that name decides whether it is handled as a field or a
            ' property. If no member matches, ObjectType stays Nothing, the conversion below is
            ' skipped by its catch, and the enum check after it throws to the caller.
            Dim m As MemberTypes = o.GetType.GetMember(PropertyName)(0).MemberType
            If m = MemberTypes.Field Then
                ObjectType = o.GetType.GetField(PropertyName).FieldType
            ElseIf m = MemberTypes.Property Then
                ObjectType = o.GetType.GetProperty(PropertyName).PropertyType
            End If
        Catch
        End Try
        Try
            ' A failed conversion is swallowed and Value passes on unchanged, so SetValue below
            ' throws if its type still does not fit the member.
            Select Case ObjectType.FullName
                Case "System.Boolean"
                    Value = CBool(Value)
                Case "System.String"
                    Value = CStr(Value)
                Case "System.Int32"
                    Value = CInt(Value)
                Case "System.Int16"
                    Value = CShort(Value)
                Case "System.Int64"
                    Value = CLng(Value)
                Case "System.Single"
                    Value = CSng(Value)
                Case "System.Double"
                    Value = CDbl(Value)
                Case "System.DateTime"
                    Value = CDate(Value)
                Case Else
                    ' A value such as "2" converts to 2 and is later turned into the enum member
                    ' with that number; a value such as "Red" fails CInt, stays a string and is
                    ' parsed by name below.
                    If ObjectType.IsEnum Then
                        Try
                            Value = CInt(Value)
                        Catch
                            Try
                                Value = CStr(Value)
                            Catch
                            End Try
                        End Try
                    Else
                        ' Other types, such as Decimal, Byte or a nullable type, take the value
                        ' converted to that type.
                        Try
                            Value = Convert.ChangeType(Value, If(Nullable.GetUnderlyingType(ObjectType), ObjectType))
                        Catch
                        End Try
                    End If
            End Select
        Catch
        End Try
        If ObjectType.IsEnum Then
            ' A member name is parsed; a number is taken as the value. The field or property is
            ' then set as any other.
            If TypeOf Value Is String Then Value = System.Enum.Parse(ObjectType, Value) Else Value = System.Enum.ToObject(ObjectType, Value)
        End If
        Dim Kind As MemberTypes = o.GetType.GetMember(PropertyName)(0).MemberType
        If Kind = MemberTypes.Field Then
            o.GetType.GetField(PropertyName).SetValue(o, Value)
        ElseIf Kind = MemberTypes.Property Then
            o.GetType.GetProperty(PropertyName).SetValue(o, Value, Nothing)
        End If
    End Sub

    Friend Function GetPropertyValue(ByVal o As Object, ByVal PropertyName As String)
        ' A name that matches no member leaves GetMember with an empty array, and indexing it
        ' throws; a member that is neither a field nor a property returns Nothing.
        Dim m As MemberTypes = o.GetType.GetMember(PropertyName)(0).MemberType
        If m = MemberTypes.Field Then
            Return o.GetType.GetField(PropertyName).GetValue(o)
        ElseIf m = MemberTypes.Property Then
            Return o.GetType.GetProperty(PropertyName).GetValue(o, Nothing)
        End If
    End Function

    Friend Sub ReadFromRow(ByVal o As Object, ByVal r As DataRow)
        Dim c As DataColumn
        ' The lookups use the default public binding, so a column whose name matches only a
        ' non-public member is never written to the object.
        For Each c In r.Table.Columns
            Try
                SetPropertyValue(o, c.ColumnName, r(c.ColumnName))
            Catch
            End Try
        Next
    End Sub

    Friend Sub WriteToRow(ByVal o As Object, ByVal r As DataRow)
        Dim c As DataColumn
        For Each c In r.Table.Columns
            Try
                r(c.ColumnName) = GetPropertyValue(o, c.ColumnName)
            Catch
            End Try
        Next
    End Sub
End Class 'RALMETECClassAutomation 
#End Region
End Namespace

' Gives scripts a pivot table's RowFields, either the whole property or one entry chosen by an
' index. Execute picks a path from the number of parameters on the accessor. With none, it reads
' the property; with one, it parses param1 and passes it as the index. Both paths wrap the result
' with the general object type id, so the single action covers the whole value and a single entry.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RowFieldsResolver
    Inherits AbstractExcelResolver
#Region " metadata "

    Public Class action_pivottable_rowfields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' RowFields with no arguments takes this branch; RowFields(2) takes the next one, with
            ' Index parsed from param1.
            If accessor.Has0Params Then
                Dim env = accessor.prev.result.Obj
                Dim result = env.RowFields

                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim env = accessor.prev.result.Obj
                Dim Index = ParseAccessorParam(accessor.param1)

                Dim ret = env.RowFields(Index)

                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            ' With two or more parameters, neither branch runs: resolved is left as it was and the
            ' result the accessor already held is returned.
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim x As action_pivottable_rowfields = Nothing

        x = New action_pivottable_rowfields(Nothing)
        ' Only the one-argument form is declared here; Execute handles the zero-argument form by
        ' checking Has0Params.
        x.Add(New ElementResolverParameter("Index", ObjectType.Id, False))
        _actions.Add(x)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowFields"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.rowfields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowfields"
        End Get
    End Property
#End Region

End Class

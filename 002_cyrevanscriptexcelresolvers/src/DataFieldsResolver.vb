' Resolves DataFields on a pivot table value, either as a whole or for one index, and returns it
' as a general object value. InitializeMetadata attaches an Index parameter to the single action.
' At run time Execute branches on how many parameters the accessor carries, calling the member
' bare or with the parsed index.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataFieldsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivottable_datafields As New action_pivottable_datafields(0)
        ' Index is typed as a general object, so any parsed value is handed on to the member
        ' without conversion here.
        Dim param3 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action_pivottable_datafields.Add(param3)
        _actions.Add(action_pivottable_datafields)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataFields"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.datafields"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "datafields"
        End Get
    End Property

    Public Class action_pivottable_datafields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides; the parameter count is checked later in
            ' Execute.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With no parameters, the whole DataFields member is returned.
            If accessor.Has0Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim resultObj As Object = obj.DataFields
                accessor.result = ObjectType.Result(resultObj)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj As Object = accessor.prev.result.Obj
                ' ParseAccessorParam produces the value passed on, and DataFields(param1) is bound
                ' at run time with it.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim resultObj As Object = obj.DataFields(param1)
                accessor.result = ObjectType.Result(resultObj)
                accessor.resolved = True
            End If
            ' With any other parameter count neither branch runs, so resolved is not set here and
            ' accessor.result is returned as it already was.
            Return accessor.result
        End Function
    End Class
End Class

' Resolves ParentField on a pivot-field result and yields another pivot-field result. Because the
' result type id equals the subject type id, the value produced passes the same CanHandle check
' again. ParentField can therefore be chained repeatedly up a field hierarchy within one script
' expression. The single action reads ParentField from the previous result's object, wraps it with
' ExcelPivotFieldType.Result and marks the accessor resolved. The class is exported through MEF as
' an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ParentFieldResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers one action, whose subject and result are both the pivot-field type.
        Dim action_pivotfield_parentfield = New action_pivotfield_parentfield(ResolverActionAttributes.None)
        _actions.Add(action_pivotfield_parentfield)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParentField"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Returns the same id as SubjectTypeIds, which is why the output can feed this
            ' resolver again.
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parentfield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parentfield"
        End Get
    End Property

    '====================== action_pivotfield_parentfield ==========================

    Class action_pivotfield_parentfield
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids are the same here, matching the resolver's properties
            ' above.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only pivot-field results; this includes results this action itself produced
            ' earlier in the chain.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sub_ = accessor.prev.result.Obj
            Dim ret = sub_.ParentField
            ' Wraps the parent with the same pivot-field type as the input, so a chain such as
            ' field.ParentField.ParentField keeps resolving.
            accessor.result = ExcelPivotFieldType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

' Lets a script read the MemberPropertyField of a pivot filter and continue navigating from it as
' a pivot field. MEF exports the resolver as an IElementResolver, and InitializeMetadata registers
' one action. That action's CanHandle checks the preceding result's type, and its Execute performs
' the read. Execute has no branch on accessor.isSettingValue, so it only ever reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers

<Export(GetType(IElementResolver))> _
Public Class MemberPropertyFieldResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim pivotfilter_memberpropertyfield = New action_pivotfilter_memberpropertyfield(Nothing)
        _actions.Add(pivotfilter_memberpropertyfield)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MemberPropertyField"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFilterType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.memberpropertyfield"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "memberpropertyfield"
        End Get
    End Property

    Public Class action_pivotfilter_memberpropertyfield
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is a pivot filter and the result is a pivot field, which agrees with
            ' SubjectTypeIds and ResultTypeIds on the outer resolver.
            MyBase.New("pivotfilter", attributes, ExcelPivotFilterType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is exactly the pivot filter id.
            If accessor.prev.result.TypeId = ExcelPivotFilterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.MemberPropertyField
            ' The value is wrapped as a pivot field result. A following step whose CanHandle tests
            ' for ExcelPivotFieldType.Id can then accept it, as the MemberPropertyCaption and
            ' MemoryUsed actions do.
            accessor.result = ExcelPivotFieldType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

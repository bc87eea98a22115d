' Provides the XlArrowHeadLength element. Its subject is ExcelType.Id and its result is tagged
' ExcelXlArrowHeadLengthType.Id. MEF finds the class through the Export attribute, and
' InitializeMetadata adds one action_noparam to the inherited _actions list. Execute computes no
' value: it creates a bare Result whose only assigned field is TypeId, stores it on the accessor,
' marks the accessor resolved and returns it. The length constants, such as
' xlArrowHeadLengthLongResolver, use that type id as their subject.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlArrowHeadLengthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noParamAction = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlArrowHeadLength"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlArrowHeadLengthType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This lowercase id is the prefix of each length constant's id, for example
            ' excel.xlarrowheadlength.xlarrowheadlengthlong.
            Return "excel.xlarrowheadlength"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlarrowheadlength"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlArrowHeadLengthType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim elementResult = New Result()
            elementResult.TypeId = ExcelXlArrowHeadLengthType.Id

            ' The result is stored on the accessor before the return, so the accessor field and
            ' the return value hold the same object.
            accessor.result = elementResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

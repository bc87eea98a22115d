' Resolves the constant xlCubeAttribute, attached to the cube-field-subtype subject type, to the
' integer 4. The class is exported through MEF and adds a single Constant action. That action
' accepts only argument-free uses. When accepted, it wraps the literal in an IntegerType result,
' writes it to the accessor and flags the accessor resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCubeAttribute"
<Export(GetType(IElementResolver))>
Public Class xlCubeAttributeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged Constant because its result never varies.
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCubeAttribute"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the cube-field-subtype type, shared with xlCubeCalculatedMeasure, so
            ' both constants belong to one group.
            Return ExcelXlCubeFieldSubTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id follows the pattern group id plus lowercased name: excel.xlcubefieldsubtype
            ' followed by xlcubeattribute.
            Return "excel.xlcubefieldsubtype.xlcubeattribute"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCubeFieldSubTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A use with arguments is not accepted; only Has0Params passes.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Yields 4, one below the 5 returned by xlCubeCalculatedMeasure in the same group.
            Dim Value As Integer = 4

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            ' result is assigned first, then resolved, and the stored object is returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
#End Region

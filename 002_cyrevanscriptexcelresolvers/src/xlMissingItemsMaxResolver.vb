' Exposes xlMissingItemsMax as an integer constant on values typed as
' ExcelXlPivotTableMissingItemsType. Its single parameterless action returns 32500. The
' IElementResolver export lets MEF compose the class, and InitializeMetadata adds the action to
' the inherited _actions list. The subject and result ids passed to the action agree with
' SubjectTypeIds and ResultTypeIds below.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlMissingItemsMaxResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Serializable, like the other missing-items constants.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotTableMissingItemsType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a zero-parameter access is handled; anything else is declined.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 32500 here, against 1048576 in xlMissingItemsMax2. Besides result and resolved,
            ' Execute changes nothing else on the accessor.
            Dim resultValue As Result = IntegerType.Result(32500)
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns accessor.result rather than the local, so what the caller gets is exactly
            ' what was stored.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMissingItemsMax"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotTableMissingItemsType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercased Name under a dotted prefix, returned again by TypeId.
            Return "excel.xlpivottablemissingitems.xlmissingitemsmax"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shares the "constant" key with every other constant resolver in this document.
            Return "constant"
        End Get
    End Property
End Class

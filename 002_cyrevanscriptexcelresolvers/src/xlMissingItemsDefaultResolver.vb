' Exposes xlMissingItemsDefault as an integer constant on values typed as
' ExcelXlPivotTableMissingItemsType. Its single action returns -1. The class is exported through
' MEF as an IElementResolver, and InitializeMetadata registers the action. The type ids passed to
' the action's base constructor match this resolver's SubjectTypeIds and ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlMissingItemsDefaultResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' Marked serializable, unlike the none attribute used by XlPivotLineTypeResolver.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotTableMissingItemsType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only an access with zero parameters.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps the literal -1. It is the only negative value among the
            ' missing-items constants here.
            Dim resultValue As Result = IntegerType.Result(-1)
            accessor.result = resultValue
            accessor.resolved = True
            ' The accessor is flagged resolved, and the stored result is handed back unchanged.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMissingItemsDefault"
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
            ' This is the lowercased Name under a dotted prefix; TypeId returns this same string.
            Return "excel.xlpivottablemissingitems.xlmissingitemsdefault"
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

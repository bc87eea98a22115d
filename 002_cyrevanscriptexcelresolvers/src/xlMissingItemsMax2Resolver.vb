' Exposes xlMissingItemsMax2 as an integer constant on values typed as
' ExcelXlPivotTableMissingItemsType. Its one parameterless action returns 1048576. MEF finds the
' class through the IElementResolver export, and InitializeMetadata registers the action. The type
' ids given to the action match the resolver's SubjectTypeIds and ResultTypeIds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlMissingItemsMax2Resolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New
    End Sub
    Protected Overrides Sub InitializeMetadata()
        ' The serializable attribute matches the other constant resolvers in this document.
        Dim action0 As New action_noparam(ResolverActionAttributes.serializable)
        MyBase._actions.Add(action0)
    End Sub
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPivotTableMissingItemsType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call carrying any parameter is not handled here.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 1048576, which is larger than the 32500 of xlMissingItemsMax. Keep the two
            ' values separate when editing either constant.
            Dim resultValue As Result = IntegerType.Result(1048576)
            accessor.result = resultValue
            accessor.resolved = True
            ' Sets the result before the resolved flag, then returns the stored object itself.
            Return accessor.result
        End Function
    End Class
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlMissingItemsMax2"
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
            ' Doubles as TypeId. It is the lowercased Name under the prefix shared by the other
            ' missing-items constants.
            Return "excel.xlpivottablemissingitems.xlmissingitemsmax2"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

' Supplies the integer -4131 whenever a script names the constant xlLeft without parameters. The
' class is exported to MEF as an IElementResolver. InitializeMetadata registers a single action.
' That action's CanHandle gates on Has0Params, and its Execute records the constant on the
' accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
 
<Export(GetType(IElementResolver))> _
Public Class xlLeftResolver : Inherits AbstractExcelResolver
 
    Protected Overrides Sub InitializeMetadata()
        ' Dynamic and BestMatch are merged as flags with Or. This action is the only one the class
        ' places in _actions.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Dynamic Or ResolverActionAttributes.BestMatch)
        _actions.Add(action_noparam)
    End Sub
     
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.constants.xlleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Because TypeId returns Id, instance and class agree on the key
            ' "excel.constants.xlleft", which is the lower-case form of Name with the common
            ' prefix.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam : Inherits ElementResolverAction
         
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given to the base match SubjectTypeIds and ResultTypeIds,
            ' so keep both sides identical.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub
                                  
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute trusts the gate and does not check parameters. It sets accessor.result to
            ' the wrapped -4131, flags the accessor resolved, and hands back the stored object.
            accessor.result = IntegerType.Result(-4131)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

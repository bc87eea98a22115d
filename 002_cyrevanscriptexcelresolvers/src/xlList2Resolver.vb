' Yields the integer 11 for a parameterless reference to xlList2. MEF discovers the class through
' its IElementResolver export. InitializeMetadata registers one nested action: CanHandle requires
' Has0Params, and Execute records the constant on the accessor. xlLightHorizontalResolver resolves
' to the same 11.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
 
<Export(GetType(IElementResolver))> _
Public Class xlList2Resolver : Inherits AbstractExcelResolver
 
    Protected Overrides Sub InitializeMetadata()
        ' The flags are combined with Or. The class puts only this one action in the inherited
        ' _actions list.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Dynamic Or ResolverActionAttributes.BestMatch)
        _actions.Add(action_noparam)
    End Sub
     
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlList2"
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
            Return "excel.constants.xllist2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' TypeId forwards to Id, so the key is always "excel.constants.xllist2", the
            ' lower-case Name behind the prefix.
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
            ' This type-id pair mirrors SubjectTypeIds and ResultTypeIds, so edit them in step.
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub
                                  
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no parameter guard of its own. The wrapped 11 becomes accessor.result,
            ' resolved is raised, and the stored object is returned.
            accessor.result = IntegerType.Result(11)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

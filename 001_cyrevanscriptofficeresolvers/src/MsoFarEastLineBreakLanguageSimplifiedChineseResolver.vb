' Supplies the integer constant MsoFarEastLineBreakLanguageSimplifiedChinese, valued 2052, under
' the MsoFarEastLineBreakLanguageID enumeration type. Exported through MEF as an IElementResolver,
' it adds one Constant action to the inherited action list. The action's subject is
' OfficeMsoFarEastLineBreakLanguageIDType and its result is IntegerType. When the access has no
' parameters, Execute produces IntegerType.Result(2052), stores it on the accessor and marks that
' accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFarEastLineBreakLanguageSimplifiedChineseResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' A Constant flag, unlike the Enumeration flag used by MsoFarEastLineBreakLanguageIDResolver,
    ''' marks this as a value-bearing member.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFarEastLineBreakLanguageSimplifiedChinese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFarEastLineBreakLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Longest id in the group; it follows the same enumeration-prefix-plus-lowercase-name
            ' pattern as its siblings.
            Return "office.msofareastlinebreaklanguageid.msofareastlinebreaklanguagesimplifiedchinese"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoFarEastLineBreakLanguageSimplifiedChineseResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoFarEastLineBreakLanguageIDType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any access with arguments gets False here.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ' Resolving operator -, no params 
        '************************************************************************************************************************************
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Example: a parameterless read yields the integer 2052. It is assigned to
            ' accessor.result, the resolved flag is set, and the same property supplies the return
            ' value.
            Dim res As Result = IntegerType.Result(2052)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

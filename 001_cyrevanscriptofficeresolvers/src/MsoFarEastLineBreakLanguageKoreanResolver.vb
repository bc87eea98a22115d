' Supplies the integer constant MsoFarEastLineBreakLanguageKorean, valued 1042, beneath the
' MsoFarEastLineBreakLanguageID enumeration type. Exported through MEF as an IElementResolver, it
' registers a single Constant action. That action maps the enumeration subject type to
' IntegerType. A parameterless access is accepted by CanHandle, and Execute then places
' IntegerType.Result(1042) on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFarEastLineBreakLanguageKoreanResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFarEastLineBreakLanguageKorean"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' This constant is tied to the enumeration type, the same subject used by the Japanese and
    ''' Chinese line break constants.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoFarEastLineBreakLanguageIDType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted path below office.msofareastlinebreaklanguageid; TypeId returns this same
            ' string.
            Return "office.msofareastlinebreaklanguageid.msofareastlinebreaklanguagekorean"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoFarEastLineBreakLanguageKoreanResolver.Id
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
            ' Differs from the Japanese constant only in this number: 1042 here versus 1041 there.
            ' The integer is stored on the accessor before it is flagged resolved, and then
            ' returned from accessor.result.
            Dim res As Result = IntegerType.Result(1042)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

' Supplies the integer constant MsoFarEastLineBreakLanguageTraditionalChinese, valued 1028, under
' the MsoFarEastLineBreakLanguageID enumeration type. Exported through MEF as an IElementResolver,
' it registers a single Constant action. That action maps OfficeMsoFarEastLineBreakLanguageIDType
' to IntegerType. CanHandle accepts only a parameterless access, and Execute then sets
' IntegerType.Result(1028) on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Office Constants
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoFarEastLineBreakLanguageTraditionalChineseResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFarEastLineBreakLanguageTraditionalChinese"
        End Get
    End Property

    ''' <summary>
    ''' The result is a plain integer type; the enumeration type appears only as the subject.
    ''' </summary>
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
            ' Same prefix as the other line break language constants; only the final segment
            ' differs.
            Return "office.msofareastlinebreaklanguageid.msofareastlinebreaklanguagetraditionalchinese"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoFarEastLineBreakLanguageTraditionalChineseResolver.Id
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
            ' 1028 is the only value that separates this resolver from its siblings, e.g. 2052 for
            ' the simplified variant. The integer is stored and flagged resolved before being
            ' returned through accessor.result.
            Dim res As Result = IntegerType.Result(1028)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

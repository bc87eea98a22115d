' Exposes MsoFarEastLineBreakLanguageID as an enumeration element under the Office subject type,
' exported through MEF as an IElementResolver. A single Enumeration action accepts parameterless
' access only. It answers with a Result typed as OfficeMsoFarEastLineBreakLanguageIDType and marks
' the accessor resolved. The Japanese, Korean, SimplifiedChinese and TraditionalChinese constants
' use that type as their subject and resolve to 1041, 1042, 2052 and 1028 respectively.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoFarEastLineBreakLanguageIDResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Enumeration)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoFarEastLineBreakLanguageID"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFarEastLineBreakLanguageIDType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The constant ids hang off this prefix, e.g.
    ''' office.msofareastlinebreaklanguageid.msofareastlinebreaklanguagekorean.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msofareastlinebreaklanguageid"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoFarEastLineBreakLanguageIDResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Unlike the constants, which share the key "constant", this enumeration uses its own
    ''' lowercase name as image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msofareastlinebreaklanguageid"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoFarEastLineBreakLanguageIDType.Id)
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
            ' The result holds a type, not a number: only TypeId is assigned before the accessor
            ' is marked resolved.
            Dim res = New Result()
            res.TypeId = OfficeMsoFarEastLineBreakLanguageIDType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

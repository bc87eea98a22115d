' Exposes MsoExtraInfoMethod as an enumeration element under the Office subject type, exported
' through MEF so it can be discovered as an IElementResolver. InitializeMetadata registers one
' nested action. That action accepts only a parameterless access and answers with a Result typed
' as OfficeMsoExtraInfoMethodType. The constant resolvers msoMethodGet and msoMethodPost name that
' same type as their subject, which places them under this enumeration.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoExtraInfoMethodResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' One action goes into the inherited _actions list, flagged Enumeration; the value-carrying
    ''' resolvers in this set pass Constant instead.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Enumeration)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoExtraInfoMethod"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoExtraInfoMethodType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lowercase dotted path; each constant below it extends it by one segment, as in
    ''' office.msoextrainfomethod.msomethodget.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoextrainfomethod"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MsoExtraInfoMethodResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoextrainfomethod"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoExtraInfoMethodType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only for an access with zero parameters; any argument list makes this
        ''' action decline.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ' Resolving operator -, no params 
        '************************************************************************************************************************************
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only the TypeId is set on this Result, so it names the enumeration type instead of
            ' carrying a number like the constant resolvers do.
            Dim res = New Result()
            res.TypeId = OfficeMsoExtraInfoMethodType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

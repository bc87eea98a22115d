' Registers an MsoBlackWhiteMode resolver through MEF's Export attribute as an IElementResolver.
' It accepts a subject of the Office type and produces a Result typed as MsoBlackWhiteMode that
' carries no value. InitializeMetadata adds one action_noparam. That action's CanHandle admits an
' accessor only when it has no parameters. Its Execute writes the typed Result to the accessor,
' sets resolved and returns the same Result. msoBlackWhiteWhiteResolver names
' OfficeMsoBlackWhiteModeType.Id as its subject type.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoBlackWhiteModeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' This type resolver passes None, whereas msoBlackWhiteWhiteResolver passes EnumConstant
        ' for its constant.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBlackWhiteMode"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBlackWhiteModeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblackwhitemode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoblackwhitemode"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids are passed in the same order as SubjectTypeIds and
            ' ResultTypeIds return them. Change both places together so they keep agreeing.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBlackWhiteModeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is filled in, so the Result is a typed marker with no value. It is both
            ' stored on the accessor and returned, so a caller may read either.
            Dim res As New Result()
            res.TypeId = OfficeMsoBlackWhiteModeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

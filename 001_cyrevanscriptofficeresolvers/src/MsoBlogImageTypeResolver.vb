' Exports an MsoBlogImageType resolver for MEF as an IElementResolver. It maps a subject of the
' Office type to a Result whose TypeId is OfficeMsoBlogImageTypeType.Id and that holds no value.
' InitializeMetadata adds one action_noparam. CanHandle on that action returns True only for an
' accessor with no parameters. Execute then stores the typed Result on the accessor, marks it
' resolved and returns it. msoblogImageTypeGIFResolver, msoblogImageTypeJPEGResolver and
' msoblogImageTypePNGResolver declare this type id as their subject.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoBlogImageTypeResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes None, unlike the GIF, JPEG and PNG constant resolvers under this type, which pass
        ' EnumConstant.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBlogImageType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBlogImageTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblogimagetype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoblogimagetype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here duplicate SubjectTypeIds and ResultTypeIds of the
            ' outer class. Edit both together.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBlogImageTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result is tagged with the type id only. The same object is assigned to
            ' accessor.result and returned.
            Dim res As New Result()
            res.TypeId = OfficeMsoBlogImageTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

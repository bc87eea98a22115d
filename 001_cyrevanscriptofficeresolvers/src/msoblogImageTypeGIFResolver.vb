' Exports msoblogImageTypeGIF to MEF as an integer constant whose subject type is
' OfficeMsoBlogImageTypeType.Id. InitializeMetadata adds a single action_noparam created with
' EnumConstant. CanHandle on that action returns True only for an accessor with no parameters.
' Execute builds the integer through IntegerType.Result, writes it to accessor.result, sets
' resolved and returns it. The Id places the lowercased constant name under
' office.msoblogimagetype, shared with the JPEG and PNG constants.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoblogImageTypeGIFResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant is passed, where MsoBlogImageTypeResolver passes None.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoblogImageTypeGIF"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The member resolves to an integer, not to an MsoBlogImageType value.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBlogImageTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblogimagetype.msoblogimagetypegif"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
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
            ' These ids mirror SubjectTypeIds and ResultTypeIds; update both places together.
            MyBase.New("noparam", attributes, OfficeMsoBlogImageTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always returns integer 2, with resolver, scope and context left unread.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

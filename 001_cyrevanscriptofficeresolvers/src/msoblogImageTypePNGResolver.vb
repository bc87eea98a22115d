' Exports msoblogImageTypePNG to MEF as an integer constant whose subject type is
' OfficeMsoBlogImageTypeType.Id. InitializeMetadata registers one action_noparam with
' EnumConstant. CanHandle admits an accessor only when it carries no parameters. Execute wraps a
' fixed number with IntegerType.Result, assigns it to accessor.result, flags the accessor resolved
' and returns the Result. Its Id nests the lowercased constant name under office.msoblogimagetype
' alongside the GIF and JPEG constants.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoblogImageTypePNGResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant is used here; MsoBlogImageTypeResolver uses None.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoblogImageTypePNG"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result type is IntegerType.Id, so the constant yields a number.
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
            Return "office.msoblogimagetype.msoblogimagetypepng"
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
            ' The subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBlogImageTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always returns integer 3. The image type constants shown use 1, 2 and 3, so no two
            ' of them share a value.
            Dim res As Result = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

' Registers MsoSyncVersionType as a resolver from an OfficeType subject to a result that carries
' the OfficeMsoSyncVersionTypeType id and no value. InitializeMetadata adds one zero-parameter
' action, which decides whether it applies and then builds the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' Export makes the class visible to MEF composition under the IElementResolver contract.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoSyncVersionTypeResolver
    Inherits AbstractOfficeResolver


    ''' <summary>
    ''' This resolver passes ResolverActionAttributes.None, while the msoSyncVersion constant
    ''' resolvers pass IsConstants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim a As New action_noparam(common.ResolverActionAttributes.None)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoSyncVersionType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoSyncVersionTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property


    ''' <summary>
    ''' Id is Shared, so it can be read without an instance. TypeId returns it, and the constant ids
    ''' extend it with a dot and a suffix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msosyncversiontype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msosyncversiontype"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The ids here must stay equal to SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSyncVersionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only parameterless access qualifies.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim result = New common.Result
            ' The result marks a type and holds no value; msoSyncVersionLastViewed and
            ' msoSyncVersionServer use this id as their subject.
            result.TypeId = OfficeMsoSyncVersionTypeType.Id

            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class

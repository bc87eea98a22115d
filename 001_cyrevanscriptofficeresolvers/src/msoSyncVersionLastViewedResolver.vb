' Provides the constant msoSyncVersionLastViewed on an OfficeMsoSyncVersionTypeType subject,
' always resolving to the integer 0. InitializeMetadata registers one action flagged IsConstants.
' That action accepts no parameters and, when executed, yields 0 as an IntegerType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common.logging


''' <summary>
''' The Export attribute registers this class with MEF as an IElementResolver.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoSyncVersionLastViewedResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()

        ' IsConstants is set here; the MsoSyncVersionType resolver passes None instead.
        Dim a As New action_noparam(common.ResolverActionAttributes.IsConstants)
        _actions.Add(a)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoSyncVersionLastViewed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoSyncVersionTypeType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            ' The id extends MsoSyncVersionType's id "office.msosyncversiontype" with a dot and
            ' the lowercased name.
            Return "office.msosyncversiontype.msosyncversionlastviewed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the generic "constant".
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
        Inherits common.ElementResolverAction

        Public Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids must agree with SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoSyncVersionTypeType.Id, common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Access that carries arguments is refused.
            If accessor.Has0Params = False Then Return False
            Return True
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim result As common.Result
            ' The constant 0 is returned each time, and no input is consulted.
            result = common.IntegerType.Result(0)

            accessor.result = result
            ' The accessor is flagged resolved after it receives the result.
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class


End Class

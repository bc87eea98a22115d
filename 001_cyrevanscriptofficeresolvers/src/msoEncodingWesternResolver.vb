' Supplies the integer constant msoEncodingWestern, valued 1252, under the OfficeMsoEncodingType
' subject. Exported through MEF as an IElementResolver, it registers one Constant action with an
' IntegerType result. CanHandle accepts only an access with no parameters. Execute then leaves
' IntegerType.Result(1252) on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoEncodingWesternResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoEncodingWestern"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The encoding subject ties this constant to the same group as msoEncodingUTF8 and
            ' msoEncodingVietnamese.
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoencoding.msoencodingwestern"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoEncodingWesternResolver.Id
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
            ' Mirrors SubjectTypeIds and ResultTypeIds; if one is changed, the other has to
            ' follow.
            MyBase.New("noparam", attributes, OfficeMsoEncodingType.Id, IntegerType.Id)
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
            ' Example: a parameterless read yields 1252, close to the Vietnamese value of 1258 but
            ' distinct from it. The value is stored and the accessor is flagged resolved before
            ' returning.
            Dim res As Result = IntegerType.Result(1252)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

' Supplies the integer constant msoEncodingVietnamese, valued 1258, under the
' OfficeMsoEncodingType subject. Exported through MEF as an IElementResolver, it registers a
' single Constant action producing an IntegerType result. A parameterless access is accepted by
' CanHandle. Execute then writes IntegerType.Result(1258) to the accessor and sets its resolved
' flag.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoEncodingVietnameseResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoEncodingVietnamese"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the office.msoencoding prefix shared with the UTF8 and Western encoding
            ' constants.
            Return "office.msoencoding.msoencodingvietnamese"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoEncodingVietnameseResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Same "constant" image key as the other constant resolvers here.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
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
            ' Example: a parameterless read yields 1258; the value goes to accessor.result first,
            ' then resolved is set, then accessor.result is returned.
            Dim res As Result = IntegerType.Result(1258)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

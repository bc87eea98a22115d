' Supplies the integer constant msoEncodingUTF8, valued 65001, under the OfficeMsoEncodingType
' subject. Exported through MEF as an IElementResolver, it registers one Constant action whose
' result type is IntegerType. When the accessor has no parameters, CanHandle accepts and Execute
' leaves IntegerType.Result(65001) on the accessor, marked resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoEncodingUTF8Resolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoEncodingUTF8"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares this subject with msoEncodingVietnamese and msoEncodingWestern, which resolve
            ' to 1258 and 1252.
            Return OfficeMsoEncodingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoencoding.msoencodingutf8"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return msoEncodingUTF8Resolver.Id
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
            ' Subject and result ids here repeat SubjectTypeIds and ResultTypeIds; change them
            ' together.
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
            ' Example: a parameterless read yields the integer 65001, stored on the accessor
            ' before it is marked resolved.
            Dim res As Result = IntegerType.Result(65001)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

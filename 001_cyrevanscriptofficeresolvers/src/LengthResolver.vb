' Resolves Length on a TextRange2 subject to an integer result. The MEF-exported resolver
' registers a single read-only action. That action accepts a previous link whose result type id is
' OfficeTextRange2Type.Id, reads Length from the wrapped object through late binding, and stores
' the wrapped integer as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class LengthResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' There is only one action, so SubjectTypeIds lists just its subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'TextRange2.Length
        Dim action As New action_textrange2_length(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Length"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.length"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "length"
        End Get
    End Property

    Public Class action_textrange2_length
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Returns False for any other type id, including other text range types.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch: assignment to Length is not handled, and the current
        ''' value is always read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            ' Late-bound read; a subject without a Length member raises at run time. The Object
            ' returned is wrapped by IntegerType.Result without a local conversion.
            Dim value As Object = prevValue.Length
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

' Supplies a script constant of integer type for the OfficeMsoAutoShapeTypeType subject, yielding
' 19. MEF exports the class as an IElementResolver; InitializeMetadata registers one nested
' action, whose CanHandle admits only a parameterless access and whose Execute stores the integer
' on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.exceptions

<Export(GetType(IElementResolver))>
Public Class msoShapeNoSymbolResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Only one action is registered, so a parameterless access is the sole form this element
    ''' answers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_0 = New action_noparam(ResolverActionAttributes.Export)

        Me._actions.Add(act_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoShapeNoSymbol"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoAutoShapeTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key is readable without an instance; TypeId returns it, keeping both
    ''' identifiers equal.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoautoshapetype.msoshapenosymbol"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids given here match SubjectTypeIds and ResultTypeIds of the
            ' enclosing resolver.
            MyBase.New("noparam", attributes, OfficeMsoAutoShapeTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim res = IntegerType.Result(19)

            accessor.result = res
            ' Each call stores the wrapped 19, flags the accessor resolved and returns that stored
            ' result.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
End Class

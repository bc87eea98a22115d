' Implements msoPatternHorizontalBrick, a parameterless constant that produces the integer 35 for
' an OfficeMsoPatternTypeType subject. MEF finds the class through its IElementResolver export,
' and InitializeMetadata adds a single enabled action_noparam to the action list. That action
' accepts an access only when Has0Params is true. Running it wraps 35, stores the result on the
' accessor, sets the resolved flag and returns the stored result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoPatternHorizontalBrickResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.ENABLED)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoPatternHorizontalBrick"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoPatternTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is shared so the constant's key is available without constructing the resolver, and
    ''' TypeId simply forwards to it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msopatterntype.msopatternhorizontalbrick"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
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

        ''' <summary>
        ''' The base receives the subject and result type ids fixed here, and only the attributes
        ''' vary with the caller.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPatternTypeType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object
            Dim resultValue As Result
            resultValue = IntegerType.Result(35)
            accessor.result = resultValue
            ' Setting resolved after the result is assigned means a resolved accessor already has
            ' its value in place.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

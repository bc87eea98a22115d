' Resolves msoLineStylePreset12, an integer member of the OfficeMsoShapeStyleIndexType subject, to
' 10012. The Export attribute publishes the class to MEF composition as an IElementResolver. The
' resolver's metadata holds exactly one action, added in InitializeMetadata. That action's
' CanHandle accepts only parameterless accesses, and its Execute stores a literal IntegerType
' result on the accessor. No state is shared with other resolvers; each one carries its own
' literal.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class msoLineStylePreset12Resolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registering a second action here would give the resolver another way to match.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '1. noparam
        Dim resolver_action As New action_noparam(ResolverActionAttributes.ResolvedSubject)
        _actions.Add(resolver_action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name keeps the mixed-case spelling, while Id below is all lower case.
            Return "msoLineStylePreset12"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoShapeStyleIndexType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoshapestyleindex.msolinestylepreset12"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    '1. no param
    Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' ResolvedSubject is the attribute value handed in from InitializeMetadata.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoShapeStyleIndexType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The value 10012 is a literal, so a wrong number here changes what every script gets for
        ''' this name.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(10012)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class

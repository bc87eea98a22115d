' Makes the integer 17 available as a parameterless script constant on Office text underline type
' subjects. The descriptive overrides identify it. The nested action that InitializeMetadata
' places in _actions performs the parameter check in CanHandle and the evaluation in Execute,
' where the Result is put on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Discovered by MEF through the IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoUnderlineWavyDoubleLineResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act0 = New action_noparam(ResolverActionAttributes.ALL)
        _actions.Add(act0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoUnderlineWavyDoubleLine"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoTextUnderlineTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msotextunderlinetype.msounderlinewavydoubleline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' The instance TypeId delegates to the shared Id.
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

        Public Sub New(attributes As ResolverActionAttributes)
            ' Constructed with the name "noparam", the given attributes, and subject and result
            ' ids equal to the outer class's.
            MyBase.New("noparam", attributes, OfficeMsoTextUnderlineTypeType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter causes False.
            If Not accessor.Has0Params Then Return False
            Return True
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r As Result = IntegerType.Result(17)
            accessor.result = r
            ' After this line the accessor holds the Result for 17 and reports resolved.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class

' Resolves a parameterless element on an OfficeType subject to a Result typed
' OfficeMsoOrgChartOrientationType. MEF picks the class up through its IElementResolver export.
' InitializeMetadata adds one action, whose CanHandle admits only zero parameters and whose
' Execute records the typed Result on the accessor. The msoOrgChartOrientationMixed and
' msoOrgChartOrientationVertical resolvers take this result type as their subject, so they resolve
' on what this element produces.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoOrgChartOrientationResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' ResolverActionAttributes.None here, whereas the constant resolvers in this document register
    ''' their action as Modifier.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actionNoParams As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(actionNoParams)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoOrgChartOrientation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoOrgChartOrientationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msoorgchartorientation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoorgchartorientation"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoOrgChartOrientationType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any call carrying parameters is refused, and this is the only action registered, so
            ' the resolver has no other form.
            If Not accessor.Has0Params Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' The Result is typed but nothing else is set on it; accessor.result is assigned before
        ''' resolved is set, and that same object is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim actionResult As New Result
            actionResult.TypeId = OfficeMsoOrgChartOrientationType.Id
            accessor.result = actionResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

' Registers the name MsoChartElementType as a resolver that takes an office-typed subject and
' yields a value typed as the chart-element-type type, without a numeric value. The class is
' exported to MEF as an IElementResolver, and InitializeMetadata adds one action. That action
' handles only parameterless access and stores a type-only Result on the accessor, marking it
' resolved. The chart floor constant resolvers name this same type id as their subject, so this
' resolver is the step in front of their integers.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office


<Export(GetType(IElementResolver))>
Public Class MsoChartElementTypeResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The None attribute distinguishes this type-level name from the chart floor members,
        ' which register their actions as Constant.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MsoChartElementType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.msochartelementtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msochartelementtype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoChartElementTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result gets a TypeId but no value, so it identifies the chart-element type only;
            ' concrete integers such as 1200 and 1201 belong to the member resolvers.
            Dim info As Result = New Result

            info.TypeId = OfficeMsoChartElementTypeType.Id
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

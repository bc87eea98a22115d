' Provides two script constants for the chart plot area, each exported through MEF as an
' IElementResolver. A call with no arguments passes CanHandle. Execute then writes a fixed integer
' result onto the accessor, marks it resolved and returns it. The pair resolves to 1000 and 1001.
' Both classes use OfficeMsoChartElementTypeType as the subject and IntegerType as the result,
' both in their properties and in the action's base constructor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPlotAreaNoneResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers the single action, flagged for the server. Without this Add the resolver would
    ''' expose no action at all.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPlotAreaNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' A lower-case dotted id under the office.msochartelementtype prefix. TypeId returns this same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementplotareanone"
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
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Any accessor with one or more parameters is rejected here, so msoElementPlotAreaNone(0)
        ''' is not handled by this action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Stores the result on the accessor before setting resolved. It then returns the stored
        ''' object rather than the local, so both paths hold the same value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' msoElementPlotAreaNone with no arguments resolves to 1000.
            result = IntegerType.Result(1000)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' Mirrors the None resolver above, with its own name, id and value.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementPlotAreaShowResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementPlotAreaShow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementplotareashow"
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
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Handles only the zero-parameter form, like every action in this document.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' msoElementPlotAreaShow resolves to 1001, one above the None value.
            result = IntegerType.Result(1001)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

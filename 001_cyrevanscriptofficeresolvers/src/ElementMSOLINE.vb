' Supplies three script constants for chart line elements, each as its own resolver class that the
' MEF Export attribute publishes under the IElementResolver contract. Every class registers one
' parameterless action. A lookup with no arguments reaches that action's Execute, which writes a
' fixed integer into the accessor, flags it resolved and returns it. The classes keep no state of
' their own beyond the inherited action list. They differ only in name, id string and returned
' integer: 802, 800 and 803.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


''' <summary>
''' A MEF composition container finds this class through the Export contract, so no explicit
''' registration is needed. The public parameterless constructor below is what lets the container
''' create it.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementLineHiLoLineResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds one action, flagged for the server, to the inherited _actions list. It is the only
    ''' action this resolver defines, so parameterless access is the only form it answers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementLineHiLoLine"
        End Get
    End Property

    ''' <summary>
    ''' The result and subject type ids here must stay in step with the ids passed to the action's
    ''' base constructor, which names the same two types in the same roles.
    ''' </summary>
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
    ''' Shared, so the id can be read without an instance. TypeId below returns it, so the
    ''' instance-level and type-level ids are always identical.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msochartelementtype.msoelementlinehiloline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every resolver in this document returns the same "constant" image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' A nested action that accepts only parameterless access and answers with a fixed integer.
    ''' Each resolver class has its own copy, so each Execute can carry a different value.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes "noparam" as the action name, then the subject type id and then the result
            ' type id, in that order.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only when the accessor carries zero parameters. For example,
        ''' msoElementLineHiLoLine with one argument fails here, so this action declines that call.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Ignores resolver, scope and context, because the answer depends on nothing but this
        ''' class. The result is stored on the accessor and resolved is set before returning, so
        ''' callers reading the accessor see the same object as the return value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' Worked case: msoElementLineHiLoLine with no arguments yields
            ' IntegerType.Result(802).
            result = IntegerType.Result(802)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' Same structure as the resolver above; only Name, Id and the returned integer differ.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementLineNoneResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementLineNone"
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
            Return "office.msochartelementtype.msoelementlinenone"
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
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' A parameterless msoElementLineNone resolves to 800, the lowest of the three values
            ' in this file.
            result = IntegerType.Result(800)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

''' <summary>
''' The third line-element constant, built the same way as the two above.
''' </summary>
<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoElementLineSeriesLineResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        Dim action_noparam As New action_noparam(ResolverActionAttributes.Server)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementLineSeriesLine"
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
            Return "office.msochartelementtype.msoelementlineseriesline"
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
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim result As Result
            ' msoElementLineSeriesLine resolves to 803, one above the hi-lo line value of 802.
            result = IntegerType.Result(803)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class

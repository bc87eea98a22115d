' Defines two constant resolvers for chart floor names, each taking the chart-element type
' produced by MsoChartElementTypeResolver as its subject and resolving to a fixed integer. Both
' classes are MEF exports of IElementResolver and register a single Constant action that handles
' only parameterless access. Their Ids nest under office.msochartelementtype. The floor-none name
' yields 1200 and the floor-show name yields 1201.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' The MEF export adds this class to the IElementResolver parts; it differs from
''' msoElementChartFloorShowResolver only in name, Id and the integer it returns.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementChartFloorNoneResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute marks the action as giving a fixed value, unlike the None used by
        ' MsoChartElementTypeResolver for the type itself.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementChartFloorNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' The Id appends the lowercased name to the parent Id office.msochartelementtype,
            ' keeping it separate from the floor-show Id under the same parent.
            Return "office.msochartelementtype.msoelementchartfloornone"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the chart-element type and the result is the integer type, the same
            ' pair reported by the outer SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Returns False whenever the access carries any parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields 1200, one less than the floor-show constant.
            Dim info As Result = IntegerType.Result(1200)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Second chart floor constant, shaped like msoElementChartFloorNoneResolver and resolving to 1201.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoElementChartFloorShowResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    ''' <summary>
    ''' Gets the name.
    ''' </summary>
    ''' <value>The name.</value>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "msoElementChartFloorShow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Gets the classID.
    ''' </summary>
    ''' <value>The classID.</value>
    Public Shared ReadOnly Property Id As String
        Get
            ' A sibling of the floor-none Id under office.msochartelementtype, differing only in
            ' its last segment.
            Return "office.msochartelementtype.msoelementchartfloorshow"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                            ByVal context As ElementContext, accessor As ElementAccessor) _
            As Boolean
            ' Only a parameterless access is handled, as in the floor-none resolver.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope,
                                           ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' Produces 1201, which is stored on the accessor before resolved is set and is then
            ' returned.
            Dim info As Result = IntegerType.Result(1201)
            accessor.result = info
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

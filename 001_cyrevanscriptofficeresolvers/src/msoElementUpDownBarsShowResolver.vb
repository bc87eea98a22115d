' Resolves msoElementUpDownBarsShow on an OfficeMsoChartElementTypeType subject to the constant
' integer 901, using one action that runs only without arguments.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF discovers the resolver through this export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class msoElementUpDownBarsShowResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action is registered with PROPERTY.
        Dim action1_noparam As action_noparam = New action_noparam(ResolverActionAttributes.PROPERTY)
        _actions.Add(action1_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoElementUpDownBarsShow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Shares its subject type with msoElementUpDownBarsNoneResolver.
            Return OfficeMsoChartElementTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is "office.msochartelementtype" plus ".msoelementupdownbarsshow", the
            ' lowercased Name.
            Return "office.msochartelementtype.msoelementupdownbarsshow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The "constant" image key is the same for all constant resolvers.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The chart element subject maps to an integer result.
            MyBase.New("noparam", attributes, OfficeMsoChartElementTypeType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns False whenever arguments are present.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 901, one more than the 900 returned by the UpDownBarsNone resolver for the
            ' same subject type.
            Dim result As Result = IntegerType.Result(901)
            ' The result goes into accessor.result and resolved is set true, and that stored
            ' object is returned.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

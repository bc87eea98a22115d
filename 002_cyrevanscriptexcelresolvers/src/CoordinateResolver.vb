' Exposes the Coordinate property of an Excel action object as a read-only string member. The
' exported resolver registers one action with no parameters. CanHandle accepts the call when the
' preceding value is an Excel action. Execute reads the property and stores it on the accessor as
' a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
    Public Class CoordinateResolver
    Inherits AbstractExcelResolver


#Region "Actions"
    Protected Overrides Sub InitializeMetadata()

        Dim action_action_coordinate As New action_action_coordinate(ResolverActionAttributes.None)

        _actions.Add(action_action_coordinate)

    End Sub

#End Region


#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Coordinate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.coordinate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CoordinateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "coordinate"
        End Get
    End Property

#End Region


#Region "Action Definitions"

    Public Class action_action_coordinate
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The accessor name is "action", and the subject and result ids here mirror
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("action", attributes, ExcelActionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Boolean

            ' As in the other resolvers, only the type id of accessor.prev.result is compared, and
            ' accessor.prev must be set.
            If accessor.prev.result.TypeId = ExcelActionType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                ByVal scope As Scope, ByVal context As ElementContext, _
                ByVal accessor As ElementAccessor) As Object

            Dim action As Object = accessor.prev.result.Obj
            ' Coordinate is read as a property, not called. The late-bound value is converted to
            ' String on assignment, so a value that cannot convert raises an InvalidCastException
            ' here.
            Dim retVal As String = action.Coordinate
            accessor.result = StringType.Result(retVal)
            ' resolved is set only after the read and conversion succeed.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

#End Region


End Class
